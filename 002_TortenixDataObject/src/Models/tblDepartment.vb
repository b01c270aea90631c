' Holds one department record as a serializable entity that tracks its own changes. It has a Guid
' key, four editable scalar fields and twenty-three child collections. Scalar setters record the
' prior value with the ObjectChangeTracker and mark the record Modified unless it is Added or
' Deleted. Adding to or removing from a child collection runs a matching fix-up handler: it sets
' or clears the child's tblDepartment link and, while tracking is on, records the change.
' Deserialization suppresses those handlers until it completes and then switches tracking on. A
' tracker state change to Deleted empties every collection.
Imports System.ComponentModel
Imports System.Runtime.Serialization

Namespace Models
    ''' <summary>
    ''' Each KnownType names one of the child entity types held in the navigation collections, so
    ''' the data-contract serializer can resolve them when reading a graph back. IsReference:=True
    ''' makes the serializer write each shared object once and refer to it afterwards. That lets the
    ''' children's links back to this department round-trip without recursing forever.
    ''' </summary>
    <Serializable()>
    <DataContract(IsReference:=True)>
    <KnownType(GetType(tblCashPaid))>
    <KnownType(GetType(tblCheque))>
    <KnownType(GetType(tblCLCreditLine))>
    <KnownType(GetType(tblCLInvoiceLine))>
    <KnownType(GetType(tblCreditTransfer))>
    <KnownType(GetType(tblDLCreditLine))>
    <KnownType(GetType(tblDLCreditLineSubmission))>
    <KnownType(GetType(tblInternalBillingLine))>
    <KnownType(GetType(tblJournalLine))>
    <KnownType(GetType(tblOpportunity))>
    <KnownType(GetType(tblParameterAccounting))>
    <KnownType(GetType(tblPupilTuitionCredit))>
    <KnownType(GetType(tblResourceApplication))>
    <KnownType(GetType(tblResourceGroup))>
    <KnownType(GetType(tblSubscription))>
    <KnownType(GetType(tblSubscriptionApplication))>
    <KnownType(GetType(tblCentre))>
    <KnownType(GetType(tblGroup))>
    <KnownType(GetType(tblSchool))>
    <KnownType(GetType(tblParameterFinance))>
    <KnownType(GetType(tblTeacher))>
    <KnownType(GetType(tblDebtorBillingAdjustment))>
    <KnownType(GetType(tblDLInvoiceLine))>
    Public Class tblDepartment
        Implements IRecordCard, IObjectWithChangeTracker, INotifyPropertyChanged

        ''' <summary>
        ''' Every assignment here goes through the public setters, so it runs the same checks as a
        ''' later edit. Setting Department passes the key check only while tracking is off or the
        ''' state is Added.
        ''' </summary>
        Public Sub New()
            ' Each new instance gets its own random key. Deserialized instances do not run this
            ' constructor; their key comes from the stream.
            Department = Global.System.Guid.NewGuid()
            ' The description and financial code start as empty strings. DepartmentShortDsc is
            ' left at Nothing and Archive at False.
            DepartmentDsc = ""
            FinancialCode = ""
        End Sub

#Region "Record Card"
        Public ReadOnly Property RecordCardDsc As String Implements IRecordCard.RecordCardDsc
            Get
                ' The record card shows the long description; DepartmentShortDsc is not used for
                ' it.
                Return DepartmentDsc
            End Get
        End Property

        Public ReadOnly Property RecordCardID As Global.System.Guid Implements IRecordCard.RecordCardID
            Get
                ' Returns the same Guid as the Department property and EntityKey; all three read
                ' the single _department field.
                Return Department
            End Get
        End Property

        Public ReadOnly Property RecordCardIDColumnName As String Implements IRecordCard.RecordCardIDColumnName
            Get
                ' Matches the key property's name, as does GetRecordKey. The two literals are
                ' separate, so renaming the key means changing both strings.
                Return "Department"
            End Get
        End Property

        Public Sub SetArchive(Archive As Boolean) Implements IRecordCard.SetArchive
            ' Goes through the Archive setter, so the old flag is recorded and the state becomes
            ' Modified unless it is Added or Deleted. Passing the current value changes nothing
            ' and raises no event.
            Me.Archive = Archive
        End Sub

        Public Function GetArchive() As Boolean Implements IRecordCard.GetArchive
            ' Reads the same flag that SetArchive writes; no tracker call is made on a read.
            Return Archive
        End Function

        Public Sub Delete() Implements IRecordCard.Delete
            ' MarkAsDeleted is not defined in this class. If it moves the tracker state to
            ' Deleted, HandleObjectStateChanging empties every child collection as part of that
            ' change.
            Me.MarkAsDeleted()
        End Sub

        Public Function EntityKey() As Global.System.Guid Implements IObjectWithChangeTracker.EntityKey
            ' Reads the backing field directly instead of the property. The result is the same
            ' because the Department getter only returns that field.
            Return _department
        End Function

        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            ' Same string as RecordCardIDColumnName; both name the key property.
            Return "Department"
        End Function

        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            ' Lists only the scalar properties offered for data binding; the Department key and
            ' the twenty-three child collections are left out. The entries are plain strings, so
            ' each must match its property name exactly or binding code will not find it.
            Dim properties As New List(Of String)
            properties.Add("DepartmentDsc")
            properties.Add("FinancialCode")
            properties.Add("Archive")
            properties.Add("DepartmentShortDsc")
            Return properties
        End Function

        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
            ' The lower-cased name is not used afterwards, and the method returns Nothing for
            ' every name. A Nothing argument still fails at ToLower with a NullReferenceException
            ' before the return is reached.
            Dim foreignKey As String = ForeignKeyPropertyName.ToLower()
            Return Nothing
        End Function

        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return ""
        End Function

        Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
            ' Dispatches on the exact runtime type: a subclass of one of these types matches no
            ' branch and yields False, and a Nothing argument throws at GetType. The add goes
            ' through the collection, so the matching Fixup handler sets the child's
            ' back-reference and, while tracking is on, records the addition.
            Dim entityType As Type = Entity.GetType()
            If entityType = GetType(tblCashPaid) Then
                ' Reading tblCashPaids creates the collection on first use, so this works even if
                ' no cash-paid child was ever loaded.
                tblCashPaids.Add(DirectCast(Entity, tblCashPaid))
                Return True
            ElseIf entityType = GetType(tblCheque) Then
                tblCheques.Add(DirectCast(Entity, tblCheque))
                Return True
            ElseIf entityType = GetType(tblCLCreditLine) Then
                tblCLCreditLines.Add(DirectCast(Entity, tblCLCreditLine))
                Return True
            ElseIf entityType = GetType(tblCLInvoiceLine) Then
                tblCLInvoiceLines.Add(DirectCast(Entity, tblCLInvoiceLine))
                Return True
            ElseIf entityType = GetType(tblCreditTransfer) Then
                ' As in every branch, the DirectCast cannot fail here because the type was just
                ' compared exactly.
                tblCreditTransfers.Add(DirectCast(Entity, tblCreditTransfer))
                Return True
            ElseIf entityType = GetType(tblDLCreditLine) Then
                tblDLCreditLines.Add(DirectCast(Entity, tblDLCreditLine))
                Return True
            ElseIf entityType = GetType(tblDLCreditLineSubmission) Then
                tblDLCreditLineSubmissions.Add(DirectCast(Entity, tblDLCreditLineSubmission))
                Return True
            ElseIf entityType = GetType(tblInternalBillingLine) Then
                tblInternalBillingLines.Add(DirectCast(Entity, tblInternalBillingLine))
                Return True
            ElseIf entityType = GetType(tblJournalLine) Then
                tblJournalLines.Add(DirectCast(Entity, tblJournalLine))
                Return True
            ElseIf entityType = GetType(tblOpportunity) Then
                ' The collection for this type is named tblOpportunities, so code that builds
                ' collection names by adding an s will not find it; the type test is what selects
                ' it here.
                tblOpportunities.Add(DirectCast(Entity, tblOpportunity))
                Return True
            ElseIf entityType = GetType(tblParameterAccounting) Then
                tblParameterAccountings.Add(DirectCast(Entity, tblParameterAccounting))
                Return True
            ElseIf entityType = GetType(tblPupilTuitionCredit) Then
                tblPupilTuitionCredits.Add(DirectCast(Entity, tblPupilTuitionCredit))
                Return True
            ElseIf entityType = GetType(tblResourceApplication) Then
                tblResourceApplications.Add(DirectCast(Entity, tblResourceApplication))
                Return True
            ElseIf entityType = GetType(tblResourceGroup) Then
                tblResourceGroups.Add(DirectCast(Entity, tblResourceGroup))
                Return True
            ElseIf entityType = GetType(tblSubscription) Then
                tblSubscriptions.Add(DirectCast(Entity, tblSubscription))
                Return True
            ElseIf entityType = GetType(tblSubscriptionApplication) Then
                tblSubscriptionApplications.Add(DirectCast(Entity, tblSubscriptionApplication))
                Return True
            ElseIf entityType = GetType(tblCentre) Then
                ' Adding a centre goes through FixuptblCentres, which points the centre's
                ' tblDepartment at this department before anything is recorded.
                tblCentres.Add(DirectCast(Entity, tblCentre))
                Return True
            ElseIf entityType = GetType(tblGroup) Then
                tblGroups.Add(DirectCast(Entity, tblGroup))
                Return True
            ElseIf entityType = GetType(tblSchool) Then
                tblSchools.Add(DirectCast(Entity, tblSchool))
                Return True
            ElseIf entityType = GetType(tblParameterFinance) Then
                tblParameterFinances.Add(DirectCast(Entity, tblParameterFinance))
                Return True
            ElseIf entityType = GetType(tblTeacher) Then
                tblTeachers.Add(DirectCast(Entity, tblTeacher))
                Return True
            ElseIf entityType = GetType(tblDebtorBillingAdjustment) Then
                tblDebtorBillingAdjustments.Add(DirectCast(Entity, tblDebtorBillingAdjustment))
                Return True
            ElseIf entityType = GetType(tblDLInvoiceLine) Then
                ' This is the last branch; a type added to the KnownType list needs its own branch
                ' here and in RemoveEntityFromCollection as well.
                tblDLInvoiceLines.Add(DirectCast(Entity, tblDLInvoiceLine))
                Return True
            Else
                ' False tells the caller that this department has no collection for that type;
                ' nothing is changed.
                Return False
            End If
        End Function

        Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
            ' Mirrors AddEntityToCollection branch for branch. True means only that the type
            ' matched, because the collection's Remove result is discarded. The entity need not
            ' have been in the collection for True to be returned.
            Dim entityType As Type = Entity.GetType()
            If entityType = GetType(tblCashPaid) Then
                ' Removal raises CollectionChanged, so FixuptblCashPaids clears the back-reference
                ' if it still points here and records the removal while tracking is on.
                tblCashPaids.Remove(DirectCast(Entity, tblCashPaid))
                Return True
            ElseIf entityType = GetType(tblCheque) Then
                tblCheques.Remove(DirectCast(Entity, tblCheque))
                Return True
            ElseIf entityType = GetType(tblCLCreditLine) Then
                tblCLCreditLines.Remove(DirectCast(Entity, tblCLCreditLine))
                Return True
            ElseIf entityType = GetType(tblCLInvoiceLine) Then
                tblCLInvoiceLines.Remove(DirectCast(Entity, tblCLInvoiceLine))
                Return True
            ElseIf entityType = GetType(tblCreditTransfer) Then
                tblCreditTransfers.Remove(DirectCast(Entity, tblCreditTransfer))
                Return True
            ElseIf entityType = GetType(tblDLCreditLine) Then
                tblDLCreditLines.Remove(DirectCast(Entity, tblDLCreditLine))
                Return True
            ElseIf entityType = GetType(tblDLCreditLineSubmission) Then
                tblDLCreditLineSubmissions.Remove(DirectCast(Entity, tblDLCreditLineSubmission))
                Return True
            ElseIf entityType = GetType(tblInternalBillingLine) Then
                tblInternalBillingLines.Remove(DirectCast(Entity, tblInternalBillingLine))
                Return True
            ElseIf entityType = GetType(tblJournalLine) Then
                tblJournalLines.Remove(DirectCast(Entity, tblJournalLine))
                Return True
            ElseIf entityType = GetType(tblOpportunity) Then
                ' A never-read collection is created empty by its getter, so removing from it
                ' finds nothing yet this branch still returns True.
                tblOpportunities.Remove(DirectCast(Entity, tblOpportunity))
                Return True
            ElseIf entityType = GetType(tblParameterAccounting) Then
                tblParameterAccountings.Remove(DirectCast(Entity, tblParameterAccounting))
                Return True
            ElseIf entityType = GetType(tblPupilTuitionCredit) Then
                tblPupilTuitionCredits.Remove(DirectCast(Entity, tblPupilTuitionCredit))
                Return True
            ElseIf entityType = GetType(tblResourceApplication) Then
                tblResourceApplications.Remove(DirectCast(Entity, tblResourceApplication))
                Return True
            ElseIf entityType = GetType(tblResourceGroup) Then
                tblResourceGroups.Remove(DirectCast(Entity, tblResourceGroup))
                Return True
            ElseIf entityType = GetType(tblSubscription) Then
                tblSubscriptions.Remove(DirectCast(Entity, tblSubscription))
                Return True
            ElseIf entityType = GetType(tblSubscriptionApplication) Then
                tblSubscriptionApplications.Remove(DirectCast(Entity, tblSubscriptionApplication))
                Return True
            ElseIf entityType = GetType(tblCentre) Then
                tblCentres.Remove(DirectCast(Entity, tblCentre))
                Return True
            ElseIf entityType = GetType(tblGroup) Then
                tblGroups.Remove(DirectCast(Entity, tblGroup))
                Return True
            ElseIf entityType = GetType(tblSchool) Then
                tblSchools.Remove(DirectCast(Entity, tblSchool))
                Return True
            ElseIf entityType = GetType(tblParameterFinance) Then
                tblParameterFinances.Remove(DirectCast(Entity, tblParameterFinance))
                Return True
            ElseIf entityType = GetType(tblTeacher) Then
                ' As with the other branches, the teacher's link to this department is cleared by
                ' FixuptblTeachers, not by this method.
                tblTeachers.Remove(DirectCast(Entity, tblTeacher))
                Return True
            ElseIf entityType = GetType(tblDebtorBillingAdjustment) Then
                tblDebtorBillingAdjustments.Remove(DirectCast(Entity, tblDebtorBillingAdjustment))
                Return True
            ElseIf entityType = GetType(tblDLInvoiceLine) Then
                tblDLInvoiceLines.Remove(DirectCast(Entity, tblDLInvoiceLine))
                Return True
            Else
                ' An unmatched type leaves every collection untouched.
                Return False
            End If
        End Function

        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            ' Copies by a serialization round-trip instead of member by member. Everything marked
            ' DataMember is written and read back as new objects, including the ChangeTracker and
            ' every child collection with its items.
            Dim serializer As New DataContractSerializer(GetType(tblDepartment))
            ' The Using block disposes the stream after the copy has been read out of it.
            Using stream As New System.IO.MemoryStream()
                ' IsReference on the class lets shared and back-pointing objects in the graph be
                ' written once, so the write ends even though children refer back to this
                ' department.
                serializer.WriteObject(stream, Me)
                ' Rewinds so that ReadObject starts at the beginning of what was just written;
                ' without it the read would begin at the end of the stream.
                stream.Position = 0
                ' Reading back runs OnDeserializingMethod and OnDeserializedMethod on the copy, so
                ' the clone ends up with tracking enabled whatever the source's setting was.
                Return DirectCast(serializer.ReadObject(stream), tblDepartment)
            End Using
        End Function
#End Region

#Region "Primitive Properties"

        ''' <summary>
        ''' Primary key. Unlike the other scalar setters, this one records no original value; it
        ''' refuses any change once the entity is tracked, except in the Added state.
        ''' </summary>
        <DataMember>
        Public Property Department As Global.System.Guid
            Get
                Return _department
            End Get
            Set(value As Global.System.Guid)
                ' A no-op assignment skips both the key check and the notification, so re-setting
                ' the same Guid on a tracked entity does not throw.
                If Not (Object.Equals(_department, value)) Then
                    ' Example: a department that is being tracked in state Unchanged or Modified
                    ' throws here. A new one in state Added, or any instance with tracking off,
                    ' accepts the new key.
                    If (Me.ChangeTracker.ChangeTrackingEnabled AndAlso Me.ChangeTracker.State <> ObjectState.Added) Then
                        Throw New InvalidOperationException("The property 'Department' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    _department = value
                    ' Goes through OnPropertyChanged like the other fields, so an Unchanged state
                    ' becomes Modified while Added stays Added.
                    OnPropertyChanged("Department")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Backing field for the key, also read directly by EntityKey.
        ''' </summary>
        Private _department As Global.System.Guid

        ''' <summary>
        ''' The long description, also returned as the record-card description.
        ''' </summary>
        <DataMember>
        Public Property DepartmentDsc As String
            Get
                Return _departmentDsc
            End Get
            Set(value As String)
                ' Strings are compared by value, so assigning a different string instance with the
                ' same text records nothing and raises no event.
                If Not (Object.Equals(_departmentDsc, value)) Then
                    ' Captured before the assignment so the tracker keeps the value being
                    ' replaced; swapping this line with the next would record the new value as the
                    ' original.
                    ChangeTracker.RecordOriginalValue("DepartmentDsc", _departmentDsc)
                    _departmentDsc = value
                    OnPropertyChanged("DepartmentDsc")
                End If
            End Set
        End Property
        Private _departmentDsc As String

        ''' <summary>
        ''' Listed in GetDataboundProperties; starts as an empty string after construction.
        ''' </summary>
        <DataMember>
        Public Property FinancialCode As String
            Get
                Return _financialCode
            End Get
            Set(value As String)
                If Not (Object.Equals(_financialCode, value)) Then
                    ' Only the value in place just before this edit is passed on; how repeated
                    ' edits to one field are merged is left to ObjectChangeTracker.
                    ChangeTracker.RecordOriginalValue("FinancialCode", _financialCode)
                    _financialCode = value
                    OnPropertyChanged("FinancialCode")
                End If
            End Set
        End Property
        Private _financialCode As String

        ''' <summary>
        ''' Also read and written through GetArchive and SetArchive on the record-card interface.
        ''' </summary>
        <DataMember>
        Public Property Archive As Boolean
            Get
                Return _archive
            End Get
            Set(value As Boolean)
                ' Object.Equals boxes both Booleans and compares their values, so setting True on
                ' a flag that is already True is a no-op.
                If Not (Object.Equals(_archive, value)) Then
                    ' The old flag is recorded before it is overwritten, in the same order as the
                    ' string properties.
                    ChangeTracker.RecordOriginalValue("Archive", _archive)
                    _archive = value
                    OnPropertyChanged("Archive")
                End If
            End Set
        End Property
        Private _archive As Boolean

        ''' <summary>
        ''' Unlike DepartmentDsc and FinancialCode, this starts as Nothing after construction.
        ''' </summary>
        <DataMember>
        Public Property DepartmentShortDsc As String
            Get
                Return _departmentShortDsc
            End Get
            Set(value As String)
                If Not (Object.Equals(_departmentShortDsc, value)) Then
                    ' A change from Nothing to a value is recorded with Nothing as the original.
                    ChangeTracker.RecordOriginalValue("DepartmentShortDsc", _departmentShortDsc)
                    _departmentShortDsc = value
                    OnPropertyChanged("DepartmentShortDsc")
                End If
            End Set
        End Property
        Private _departmentShortDsc As String
#End Region
#Region "Navigation Properties"
        ''' <summary>
        ''' Backing field for the cash-paid children; stays Nothing until the getter or setter first
        ''' touches it.
        ''' </summary>
        Private _tblCashPaids As TrackableCollection(Of tblCashPaid)

        ''' <summary>
        ''' Navigation property to field tblDepartment of tblCashPaid.
        ''' </summary>
        <DataMember>
        Public Property tblCashPaids As TrackableCollection(Of tblCashPaid)
            Get
                ' Lazy creation means the getter never returns Nothing, even on a deserialized
                ' instance where this member was absent from the stream.
                If _tblCashPaids Is Nothing Then
                    _tblCashPaids = New TrackableCollection(Of tblCashPaid)
                    ' The handler is attached at creation, so every later add or remove on this
                    ' collection runs FixuptblCashPaids.
                    AddHandler _tblCashPaids.CollectionChanged, AddressOf FixuptblCashPaids
                End If
                Return _tblCashPaids
            End Get
            Set(value As TrackableCollection(Of tblCashPaid))
                ' Compares references, so assigning the collection already held does nothing and
                ' does not throw even while tracking is on.
                If Not Object.ReferenceEquals(_tblCashPaids, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ' Replacing the whole collection skips the per-item fix-ups, so it is
                        ' allowed only while tracking is off, for instance during deserialization
                        ' before OnDeserializedMethod enables it.
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If _tblCashPaids IsNot Nothing Then
                        ' Unhooks the old collection so edits made to it afterwards no longer
                        ' change this department or its tracker.
                        RemoveHandler _tblCashPaids.CollectionChanged, AddressOf FixuptblCashPaids
                    End If
                    _tblCashPaids = value
                    If _tblCashPaids IsNot Nothing Then
                        ' Items already in the new collection are not fixed up here; only changes
                        ' made to it later reach the handler.
                        AddHandler _tblCashPaids.CollectionChanged, AddressOf FixuptblCashPaids
                    End If
                    ' Raises PropertyChanged without touching the tracker state, unlike the scalar
                    ' setters.
                    OnNavigationPropertyChanged("tblCashPaids")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Backing field for the cheque children, created on first use by the getter.
        ''' </summary>
        Private _tblCheques As TrackableCollection(Of tblCheque)

        ''' <summary>
        ''' Navigation property to field tblDepartment of tblCheque.
        ''' </summary>
        <DataMember>
        Public Property tblCheques As TrackableCollection(Of tblCheque)
            Get
                ' Same lazy creation as tblCashPaids: the first read builds an empty collection
                ' and hooks FixuptblCheques to it.
                If _tblCheques Is Nothing Then
                    _tblCheques = New TrackableCollection(Of tblCheque)
                    AddHandler _tblCheques.CollectionChanged, AddressOf FixuptblCheques
                End If
                Return _tblCheques
            End Get
            Set(value As TrackableCollection(Of tblCheque))
                If Not Object.ReferenceEquals(_tblCheques, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ' Refused while tracking is on because swapping the collection would
                        ' bypass FixuptblCheques for every item in it.
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If _tblCheques IsNot Nothing Then
                        ' Without this, the discarded collection would keep calling
                        ' FixuptblCheques and could still re-point cheques at this department.
                        RemoveHandler _tblCheques.CollectionChanged, AddressOf FixuptblCheques
                    End If
                    _tblCheques = value
                    If _tblCheques IsNot Nothing Then
                        AddHandler _tblCheques.CollectionChanged, AddressOf FixuptblCheques
                    End If
                    OnNavigationPropertyChanged("tblCheques")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Backing field for the CL credit-line children.
        ''' </summary>
        Private _tblCLCreditLines As TrackableCollection(Of tblCLCreditLine)

        ''' <summary>
        ''' Navigation property to field tblDepartment of tblCLCreditLine.
        ''' </summary>
        <DataMember>
        Public Property tblCLCreditLines As TrackableCollection(Of tblCLCreditLine)
            Get
                If _tblCLCreditLines Is Nothing Then
                    _tblCLCreditLines = New TrackableCollection(Of tblCLCreditLine)
                    ' From here on each add or remove on this collection sets or clears the line's
                    ' tblDepartment through FixuptblCLCreditLines.
                    AddHandler _tblCLCreditLines.CollectionChanged, AddressOf FixuptblCLCreditLines
                End If
                Return _tblCLCreditLines
            End Get
            Set(value As TrackableCollection(Of tblCLCreditLine))
                ' Setting the collection it already holds is a no-op; a different instance, even
                ' with the same items, counts as a replacement.
                If Not Object.ReferenceEquals(_tblCLCreditLines, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If _tblCLCreditLines IsNot Nothing Then
                        RemoveHandler _tblCLCreditLines.CollectionChanged, AddressOf FixuptblCLCreditLines
                    End If
                    _tblCLCreditLines = value
                    If _tblCLCreditLines IsNot Nothing Then
                        AddHandler _tblCLCreditLines.CollectionChanged, AddressOf FixuptblCLCreditLines
                    End If
                    ' The property name passed here must match the property for bindings listening
                    ' on PropertyChanged.
                    OnNavigationPropertyChanged("tblCLCreditLines")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Backing field for the CL invoice-line children.
        ''' </summary>
        Private _tblCLInvoiceLines As TrackableCollection(Of tblCLInvoiceLine)

        ''' <summary>
        ''' Navigation property to field tblDepartment of tblCLInvoiceLine.
        ''' </summary>
        <DataMember>
        Public Property tblCLInvoiceLines As TrackableCollection(Of tblCLInvoiceLine)
            Get
                ' Never returns Nothing to callers; ClearNavigationProperties relies on this when
                ' it clears every collection.
                If _tblCLInvoiceLines Is Nothing Then
                    _tblCLInvoiceLines = New TrackableCollection(Of tblCLInvoiceLine)
                    AddHandler _tblCLInvoiceLines.CollectionChanged, AddressOf FixuptblCLInvoiceLines
                End If
                Return _tblCLInvoiceLines
            End Get
            Set(value As TrackableCollection(Of tblCLInvoiceLine))
                If Not Object.ReferenceEquals(_tblCLInvoiceLines, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ' With tracking on, change this collection through Add and Remove instead,
                        ' so that each change is recorded.
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If _tblCLInvoiceLines IsNot Nothing Then
                        RemoveHandler _tblCLInvoiceLines.CollectionChanged, AddressOf FixuptblCLInvoiceLines
                    End If
                    _tblCLInvoiceLines = value
                    If _tblCLInvoiceLines IsNot Nothing Then
                        ' The new collection gets exactly one handler, because the old one was
                        ' detached first.
                        AddHandler _tblCLInvoiceLines.CollectionChanged, AddressOf FixuptblCLInvoiceLines
                    End If
                    OnNavigationPropertyChanged("tblCLInvoiceLines")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Backing field for the credit-transfer children.
        ''' </summary>
        Private _tblCreditTransfers As TrackableCollection(Of tblCreditTransfer)

        ''' <summary>
        ''' Navigation property to field tblDepartment of tblCreditTransfer.
        ''' </summary>
        <DataMember>
        Public Property tblCreditTransfers As TrackableCollection(Of tblCreditTransfer)
            Get
                If _tblCreditTransfers Is Nothing Then
                    _tblCreditTransfers = New TrackableCollection(Of tblCreditTransfer)
                    ' Hooks FixuptblCreditTransfers so added transfers are linked back to this
                    ' department.
                    AddHandler _tblCreditTransfers.CollectionChanged, AddressOf FixuptblCreditTransfers
                End If
                Return _tblCreditTransfers
            End Get
            Set(value As TrackableCollection(Of tblCreditTransfer))
                If Not Object.ReferenceEquals(_tblCreditTransfers, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ' This guard comes before any handler is moved, so a refused assignment
                        ' leaves the current collection and its handler as they were.
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If _tblCreditTransfers IsNot Nothing Then
                        RemoveHandler _tblCreditTransfers.CollectionChanged, AddressOf FixuptblCreditTransfers
                    End If
                    _tblCreditTransfers = value
                    If _tblCreditTransfers IsNot Nothing Then
                        AddHandler _tblCreditTransfers.CollectionChanged, AddressOf FixuptblCreditTransfers
                    End If
                    ' No state change follows: replacing a navigation collection is not recorded
                    ' as a modification of the department.
                    OnNavigationPropertyChanged("tblCreditTransfers")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Backing field for the DL credit-line children.
        ''' </summary>
        Private _tblDLCreditLines As TrackableCollection(Of tblDLCreditLine)

        ''' <summary>
        ''' Navigation property to field tblDepartment of tblDLCreditLine.
        ''' </summary>
        <DataMember>
        Public Property tblDLCreditLines As TrackableCollection(Of tblDLCreditLine)
            Get
                ' Created on demand, so a department loaded without DL credit lines still offers
                ' an empty, hooked collection.
                If _tblDLCreditLines Is Nothing Then
                    _tblDLCreditLines = New TrackableCollection(Of tblDLCreditLine)
                    AddHandler _tblDLCreditLines.CollectionChanged, AddressOf FixuptblDLCreditLines
                End If
                Return _tblDLCreditLines
            End Get
            Set(value As TrackableCollection(Of tblDLCreditLine))
                If Not Object.ReferenceEquals(_tblDLCreditLines, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ' Throws rather than silently replacing, since the tracker would otherwise
                        ' have no record of the items swapped in or out.
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If _tblDLCreditLines IsNot Nothing Then
                        RemoveHandler _tblDLCreditLines.CollectionChanged, AddressOf FixuptblDLCreditLines
                    End If
                    _tblDLCreditLines = value
                    If _tblDLCreditLines IsNot Nothing Then
                        ' Only non-Nothing collections are hooked; assigning Nothing leaves the
                        ' field empty until the getter next recreates it.
                        AddHandler _tblDLCreditLines.CollectionChanged, AddressOf FixuptblDLCreditLines
                    End If
                    OnNavigationPropertyChanged("tblDLCreditLines")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Backing field for the DL credit-line submission children.
        ''' </summary>
        Private _tblDLCreditLineSubmissions As TrackableCollection(Of tblDLCreditLineSubmission)

        ''' <summary>
        ''' Navigation property to field tblDepartment of tblDLCreditLineSubmission.
        ''' </summary>
        <DataMember>
        Public Property tblDLCreditLineSubmissions As TrackableCollection(Of tblDLCreditLineSubmission)
            Get
                If _tblDLCreditLineSubmissions Is Nothing Then
                    _tblDLCreditLineSubmissions = New TrackableCollection(Of tblDLCreditLineSubmission)
                    ' Routes all later membership changes to FixuptblDLCreditLineSubmissions.
                    AddHandler _tblDLCreditLineSubmissions.CollectionChanged, AddressOf FixuptblDLCreditLineSubmissions
                End If
                Return _tblDLCreditLineSubmissions
            End Get
            Set(value As TrackableCollection(Of tblDLCreditLineSubmission))
                ' Reference comparison: the same instance assigned twice triggers neither the
                ' tracking check nor an event.
                If Not Object.ReferenceEquals(_tblDLCreditLineSubmissions, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If _tblDLCreditLineSubmissions IsNot Nothing Then
                        RemoveHandler _tblDLCreditLineSubmissions.CollectionChanged, AddressOf FixuptblDLCreditLineSubmissions
                    End If
                    _tblDLCreditLineSubmissions = value
                    If _tblDLCreditLineSubmissions IsNot Nothing Then
                        AddHandler _tblDLCreditLineSubmissions.CollectionChanged, AddressOf FixuptblDLCreditLineSubmissions
                    End If
                    ' Notifies listeners of the new collection instance; the items themselves get
                    ' no per-item notification here.
                    OnNavigationPropertyChanged("tblDLCreditLineSubmissions")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Backing field for the internal billing-line children.
        ''' </summary>
        Private _tblInternalBillingLines As TrackableCollection(Of tblInternalBillingLine)

        ''' <summary>
        ''' Navigation property to field tblDepartment of tblInternalBillingLine.
        ''' </summary>
        <DataMember>
        Public Property tblInternalBillingLines As TrackableCollection(Of tblInternalBillingLine)
            Get
                If _tblInternalBillingLines Is Nothing Then
                    _tblInternalBillingLines = New TrackableCollection(Of tblInternalBillingLine)
                    ' The handler is added once per collection instance, at the point it is
                    ' created.
                    AddHandler _tblInternalBillingLines.CollectionChanged, AddressOf FixuptblInternalBillingLines
                End If
                Return _tblInternalBillingLines
            End Get
            Set(value As TrackableCollection(Of tblInternalBillingLine))
                If Not Object.ReferenceEquals(_tblInternalBillingLines, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ' Allowed only with tracking off, which is the state during
                        ' deserialization and before tracking is started.
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If _tblInternalBillingLines IsNot Nothing Then
                        ' Detaching before reassigning keeps the old collection from updating
                        ' billing lines that no longer belong to this department's set.
                        RemoveHandler _tblInternalBillingLines.CollectionChanged, AddressOf FixuptblInternalBillingLines
                    End If
                    _tblInternalBillingLines = value
                    If _tblInternalBillingLines IsNot Nothing Then
                        AddHandler _tblInternalBillingLines.CollectionChanged, AddressOf FixuptblInternalBillingLines
                    End If
                    OnNavigationPropertyChanged("tblInternalBillingLines")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Backing field for the journal-line children.
        ''' </summary>
        Private _tblJournalLines As TrackableCollection(Of tblJournalLine)

        ''' <summary>
        ''' Navigation property to field tblDepartment of tblJournalLine.
        ''' </summary>
        <DataMember>
        Public Property tblJournalLines As TrackableCollection(Of tblJournalLine)
            Get
                If _tblJournalLines Is Nothing Then
                    _tblJournalLines = New TrackableCollection(Of tblJournalLine)
                    ' Every journal line added from now on gets its tblDepartment set to this
                    ' department through FixuptblJournalLines.
                    AddHandler _tblJournalLines.CollectionChanged, AddressOf FixuptblJournalLines
                End If
                Return _tblJournalLines
            End Get
            Set(value As TrackableCollection(Of tblJournalLine))
                If Not Object.ReferenceEquals(_tblJournalLines, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ' Same rule as the other navigation setters: no wholesale replacement
                        ' while changes are being recorded.
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If _tblJournalLines IsNot Nothing Then
                        RemoveHandler _tblJournalLines.CollectionChanged, AddressOf FixuptblJournalLines
                    End If
                    _tblJournalLines = value
                    If _tblJournalLines IsNot Nothing Then
                        ' Attaching to the replacement collection makes its later changes behave
                        ' like those of a collection created by the getter.
                        AddHandler _tblJournalLines.CollectionChanged, AddressOf FixuptblJournalLines
                    End If
                    OnNavigationPropertyChanged("tblJournalLines")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Backing field for the opportunity children; the property's plural form is
        ''' tblOpportunities.
        ''' </summary>
        Private _tblOpportunities As TrackableCollection(Of tblOpportunity)

        ''' <summary>
        ''' Navigation property to field tblDepartment of tblOpportunity.
        ''' </summary>
        <DataMember>
        Public Property tblOpportunities As TrackableCollection(Of tblOpportunity)
            Get
                If _tblOpportunities Is Nothing Then
                    _tblOpportunities = New TrackableCollection(Of tblOpportunity)
                    ' FixuptblOpportunities now runs on each add or remove.
                    AddHandler _tblOpportunities.CollectionChanged, AddressOf FixuptblOpportunities
                End If
                Return _tblOpportunities
            End Get
            Set(value As TrackableCollection(Of tblOpportunity))
                If Not Object.ReferenceEquals(_tblOpportunities, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ' Raised only when the instance actually differs and tracking is on.
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If _tblOpportunities IsNot Nothing Then
                        RemoveHandler _tblOpportunities.CollectionChanged, AddressOf FixuptblOpportunities
                    End If
                    _tblOpportunities = value
                    If _tblOpportunities IsNot Nothing Then
                        AddHandler _tblOpportunities.CollectionChanged, AddressOf FixuptblOpportunities
                    End If
                    ' Uses the property name tblOpportunities, which is also the key the fix-up
                    ' handler records changes under.
                    OnNavigationPropertyChanged("tblOpportunities")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Backing field for the accounting-parameter children.
        ''' </summary>
        Private _tblParameterAccountings As TrackableCollection(Of tblParameterAccounting)

        ''' <summary>
        ''' Navigation property to field tblDepartment of tblParameterAccounting.
        ''' </summary>
        <DataMember>
        Public Property tblParameterAccountings As TrackableCollection(Of tblParameterAccounting)
            Get
                If _tblParameterAccountings Is Nothing Then
                    _tblParameterAccountings = New TrackableCollection(Of tblParameterAccounting)
                    ' The first read builds the collection and hooks FixuptblParameterAccountings.
                    AddHandler _tblParameterAccountings.CollectionChanged, AddressOf FixuptblParameterAccountings
                End If
                Return _tblParameterAccountings
            End Get
            Set(value As TrackableCollection(Of tblParameterAccounting))
                If Not Object.ReferenceEquals(_tblParameterAccountings, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ' Replace the contents item by item instead when tracking is on, so that
                        ' each addition and removal is recorded.
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If _tblParameterAccountings IsNot Nothing Then
                        RemoveHandler _tblParameterAccountings.CollectionChanged, AddressOf FixuptblParameterAccountings
                    End If
                    _tblParameterAccountings = value
                    If _tblParameterAccountings IsNot Nothing Then
                        ' Hooks the new collection only after it has been stored, so the handler
                        ' is attached to the collection the property now returns.
                        AddHandler _tblParameterAccountings.CollectionChanged, AddressOf FixuptblParameterAccountings
                    End If
                    OnNavigationPropertyChanged("tblParameterAccountings")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Backing field for the pupil tuition-credit children.
        ''' </summary>
        Private _tblPupilTuitionCredits As TrackableCollection(Of tblPupilTuitionCredit)

        ''' <summary>
        ''' Navigation property to field tblDepartment of tblPupilTuitionCredit.
        ''' </summary>
        <DataMember>
        Public Property tblPupilTuitionCredits As TrackableCollection(Of tblPupilTuitionCredit)
            Get
                If _tblPupilTuitionCredits Is Nothing Then
                    _tblPupilTuitionCredits = New TrackableCollection(Of tblPupilTuitionCredit)
                    ' Once hooked, adds and removes run FixuptblPupilTuitionCredits.
                    AddHandler _tblPupilTuitionCredits.CollectionChanged, AddressOf FixuptblPupilTuitionCredits
                End If
                Return _tblPupilTuitionCredits
            End Get
            Set(value As TrackableCollection(Of tblPupilTuitionCredit))
                If Not Object.ReferenceEquals(_tblPupilTuitionCredits, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ' A replacement here while tracking would leave credits in the new
                        ' collection with no recorded addition, hence the exception.
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If _tblPupilTuitionCredits IsNot Nothing Then
                        RemoveHandler _tblPupilTuitionCredits.CollectionChanged, AddressOf FixuptblPupilTuitionCredits
                    End If
                    _tblPupilTuitionCredits = value
                    If _tblPupilTuitionCredits IsNot Nothing Then
                        AddHandler _tblPupilTuitionCredits.CollectionChanged, AddressOf FixuptblPupilTuitionCredits
                    End If
                    ' Listeners see the property as changed while the department's state stays as
                    ' it was.
                    OnNavigationPropertyChanged("tblPupilTuitionCredits")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Backing field for the resource-application children.
        ''' </summary>
        Private _tblResourceApplications As TrackableCollection(Of tblResourceApplication)

        ''' <summary>
        ''' Navigation property to field tblDepartment of tblResourceApplication.
        ''' </summary>
        <DataMember>
        Public Property tblResourceApplications As TrackableCollection(Of tblResourceApplication)
            Get
                If _tblResourceApplications Is Nothing Then
                    _tblResourceApplications = New TrackableCollection(Of tblResourceApplication)
                    ' The getter is the only place that creates this collection; the setter only
                    ' accepts one from outside.
                    AddHandler _tblResourceApplications.CollectionChanged, AddressOf FixuptblResourceApplications
                End If
                Return _tblResourceApplications
            End Get
            Set(value As TrackableCollection(Of tblResourceApplication))
                If Not Object.ReferenceEquals(_tblResourceApplications, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ' Blocks replacement under tracking for the same reason as the other
                        ' navigation collections.
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If _tblResourceApplications IsNot Nothing Then
                        ' Stops the discarded collection from reaching
                        ' FixuptblResourceApplications.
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
        ''' Backing field for the resource-group children.
        ''' </summary>
        Private _tblResourceGroups As TrackableCollection(Of tblResourceGroup)

        ''' <summary>
        ''' Navigation property to field tblDepartment of tblResourceGroup.
        ''' </summary>
        <DataMember>
        Public Property tblResourceGroups As TrackableCollection(Of tblResourceGroup)
            Get
                If _tblResourceGroups Is Nothing Then
                    _tblResourceGroups = New TrackableCollection(Of tblResourceGroup)
                    ' FixuptblResourceGroups links each added group to this department.
                    AddHandler _tblResourceGroups.CollectionChanged, AddressOf FixuptblResourceGroups
                End If
                Return _tblResourceGroups
            End Get
            Set(value As TrackableCollection(Of tblResourceGroup))
                ' A distinct collection instance is required before anything is swapped.
                If Not Object.ReferenceEquals(_tblResourceGroups, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If _tblResourceGroups IsNot Nothing Then
                        RemoveHandler _tblResourceGroups.CollectionChanged, AddressOf FixuptblResourceGroups
                    End If
                    _tblResourceGroups = value
                    If _tblResourceGroups IsNot Nothing Then
                        AddHandler _tblResourceGroups.CollectionChanged, AddressOf FixuptblResourceGroups
                    End If
                    ' Raised after the handlers are rewired, so a listener reading the property
                    ' gets a fully hooked collection.
                    OnNavigationPropertyChanged("tblResourceGroups")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Backing field for the subscription children.
        ''' </summary>
        Private _tblSubscriptions As TrackableCollection(Of tblSubscription)

        ''' <summary>
        ''' Navigation property to field tblDepartment of tblSubscription.
        ''' </summary>
        <DataMember>
        Public Property tblSubscriptions As TrackableCollection(Of tblSubscription)
            Get
                If _tblSubscriptions Is Nothing Then
                    _tblSubscriptions = New TrackableCollection(Of tblSubscription)
                    ' Hooks FixuptblSubscriptions so each added subscription is pointed at this
                    ' department.
                    AddHandler _tblSubscriptions.CollectionChanged, AddressOf FixuptblSubscriptions
                End If
                Return _tblSubscriptions
            End Get
            Set(value As TrackableCollection(Of tblSubscription))
                If Not Object.ReferenceEquals(_tblSubscriptions, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ' While tracking, subscriptions must be added or removed one by one so
                        ' each change is recorded.
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If _tblSubscriptions IsNot Nothing Then
                        RemoveHandler _tblSubscriptions.CollectionChanged, AddressOf FixuptblSubscriptions
                    End If
                    _tblSubscriptions = value
                    If _tblSubscriptions IsNot Nothing Then
                        ' A Nothing value skips hooking; the next read of the property then
                        ' creates a fresh collection.
                        AddHandler _tblSubscriptions.CollectionChanged, AddressOf FixuptblSubscriptions
                    End If
                    OnNavigationPropertyChanged("tblSubscriptions")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Backing field for the subscription-application children.
        ''' </summary>
        Private _tblSubscriptionApplications As TrackableCollection(Of tblSubscriptionApplication)

        ''' <summary>
        ''' Navigation property to field tblDepartment of tblSubscriptionApplication.
        ''' </summary>
        <DataMember>
        Public Property tblSubscriptionApplications As TrackableCollection(Of tblSubscriptionApplication)
            Get
                If _tblSubscriptionApplications Is Nothing Then
                    _tblSubscriptionApplications = New TrackableCollection(Of tblSubscriptionApplication)
                    ' Each later add or remove goes through FixuptblSubscriptionApplications.
                    AddHandler _tblSubscriptionApplications.CollectionChanged, AddressOf FixuptblSubscriptionApplications
                End If
                Return _tblSubscriptionApplications
            End Get
            Set(value As TrackableCollection(Of tblSubscriptionApplication))
                If Not Object.ReferenceEquals(_tblSubscriptionApplications, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ' Only usable with tracking off.
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If _tblSubscriptionApplications IsNot Nothing Then
                        RemoveHandler _tblSubscriptionApplications.CollectionChanged, AddressOf FixuptblSubscriptionApplications
                    End If
                    _tblSubscriptionApplications = value
                    If _tblSubscriptionApplications IsNot Nothing Then
                        AddHandler _tblSubscriptionApplications.CollectionChanged, AddressOf FixuptblSubscriptionApplications
                    End If
                    ' Navigation notification only; the scalar change path in OnPropertyChanged is
                    ' not used.
                    OnNavigationPropertyChanged("tblSubscriptionApplications")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Backing field for the centre children.
        ''' </summary>
        Private _tblCentres As TrackableCollection(Of tblCentre)

        ''' <summary>
        ''' Navigation property to field tblDepartment of tblCentre.
        ''' </summary>
        <DataMember>
        Public Property tblCentres As TrackableCollection(Of tblCentre)
            Get
                If _tblCentres Is Nothing Then
                    _tblCentres = New TrackableCollection(Of tblCentre)
                    ' Added centres get their tblDepartment set by FixuptblCentres.
                    AddHandler _tblCentres.CollectionChanged, AddressOf FixuptblCentres
                End If
                Return _tblCentres
            End Get
            Set(value As TrackableCollection(Of tblCentre))
                If Not Object.ReferenceEquals(_tblCentres, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ' Prevents swapping the centre collection after tracking has begun.
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If _tblCentres IsNot Nothing Then
                        ' Old collection released so later edits to it do not reach this
                        ' department.
                        RemoveHandler _tblCentres.CollectionChanged, AddressOf FixuptblCentres
                    End If
                    _tblCentres = value
                    If _tblCentres IsNot Nothing Then
                        AddHandler _tblCentres.CollectionChanged, AddressOf FixuptblCentres
                    End If
                    OnNavigationPropertyChanged("tblCentres")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Backing field for the group children.
        ''' </summary>
        Private _tblGroups As TrackableCollection(Of tblGroup)

        ''' <summary>
        ''' Navigation property to field tblDepartment of tblGroup.
        ''' </summary>
        <DataMember>
        Public Property tblGroups As TrackableCollection(Of tblGroup)
            Get
                If _tblGroups Is Nothing Then
                    _tblGroups = New TrackableCollection(Of tblGroup)
                    ' The first read hooks FixuptblGroups to the new collection.
                    AddHandler _tblGroups.CollectionChanged, AddressOf FixuptblGroups
                End If
                Return _tblGroups
            End Get
            Set(value As TrackableCollection(Of tblGroup))
                If Not Object.ReferenceEquals(_tblGroups, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ' Same restriction as the other setters; FixuptblGroups would not see
                        ' items in a replacement collection.
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If _tblGroups IsNot Nothing Then
                        RemoveHandler _tblGroups.CollectionChanged, AddressOf FixuptblGroups
                    End If
                    _tblGroups = value
                    If _tblGroups IsNot Nothing Then
                        AddHandler _tblGroups.CollectionChanged, AddressOf FixuptblGroups
                    End If
                    ' PropertyChanged fires with the collection's name; the tracker state is not
                    ' touched.
                    OnNavigationPropertyChanged("tblGroups")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Backing field for the school children.
        ''' </summary>
        Private _tblSchools As TrackableCollection(Of tblSchool)

        ''' <summary>
        ''' Navigation property to field tblDepartment of tblSchool.
        ''' </summary>
        <DataMember>
        Public Property tblSchools As TrackableCollection(Of tblSchool)
            Get
                If _tblSchools Is Nothing Then
                    _tblSchools = New TrackableCollection(Of tblSchool)
                    ' Hooks FixuptblSchools so added schools point back at this department.
                    AddHandler _tblSchools.CollectionChanged, AddressOf FixuptblSchools
                End If
                Return _tblSchools
            End Get
            Set(value As TrackableCollection(Of tblSchool))
                If Not Object.ReferenceEquals(_tblSchools, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ' Refuses a new school collection while tracking is enabled.
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If _tblSchools IsNot Nothing Then
                        RemoveHandler _tblSchools.CollectionChanged, AddressOf FixuptblSchools
                    End If
                    _tblSchools = value
                    If _tblSchools IsNot Nothing Then
                        ' Later changes to the assigned collection are fixed up like those of a
                        ' lazily created one.
                        AddHandler _tblSchools.CollectionChanged, AddressOf FixuptblSchools
                    End If
                    OnNavigationPropertyChanged("tblSchools")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Backing field for the finance-parameter children.
        ''' </summary>
        Private _tblParameterFinances As TrackableCollection(Of tblParameterFinance)

        ''' <summary>
        ''' Navigation property to field tblDepartment of tblParameterFinance.
        ''' </summary>
        <DataMember>
        Public Property tblParameterFinances As TrackableCollection(Of tblParameterFinance)
            Get
                If _tblParameterFinances Is Nothing Then
                    _tblParameterFinances = New TrackableCollection(Of tblParameterFinance)
                    ' FixuptblParameterFinances handles all later membership changes.
                    AddHandler _tblParameterFinances.CollectionChanged, AddressOf FixuptblParameterFinances
                End If
                Return _tblParameterFinances
            End Get
            Set(value As TrackableCollection(Of tblParameterFinance))
                If Not Object.ReferenceEquals(_tblParameterFinances, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ' Replace only with tracking off; when tracking is on, add and remove
                        ' items instead.
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If _tblParameterFinances IsNot Nothing Then
                        ' Detaches the handler so a discarded collection no longer links its items
                        ' here.
                        RemoveHandler _tblParameterFinances.CollectionChanged, AddressOf FixuptblParameterFinances
                    End If
                    _tblParameterFinances = value
                    If _tblParameterFinances IsNot Nothing Then
                        AddHandler _tblParameterFinances.CollectionChanged, AddressOf FixuptblParameterFinances
                    End If
                    OnNavigationPropertyChanged("tblParameterFinances")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Backing field for the teacher children.
        ''' </summary>
        Private _tblTeachers As TrackableCollection(Of tblTeacher)

        ''' <summary>
        ''' Navigation property to field tblDepartment of tblTeacher.
        ''' </summary>
        <DataMember>
        Public Property tblTeachers As TrackableCollection(Of tblTeacher)
            Get
                If _tblTeachers Is Nothing Then
                    _tblTeachers = New TrackableCollection(Of tblTeacher)
                    ' The first read builds the collection and hooks FixuptblTeachers, which sets
                    ' each added teacher's tblDepartment.
                    AddHandler _tblTeachers.CollectionChanged, AddressOf FixuptblTeachers
                End If
                Return _tblTeachers
            End Get
            Set(value As TrackableCollection(Of tblTeacher))
                If Not Object.ReferenceEquals(_tblTeachers, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ' Throws rather than lose track of teachers moved in or out by a wholesale
                        ' swap.
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If _tblTeachers IsNot Nothing Then
                        RemoveHandler _tblTeachers.CollectionChanged, AddressOf FixuptblTeachers
                    End If
                    _tblTeachers = value
                    If _tblTeachers IsNot Nothing Then
                        AddHandler _tblTeachers.CollectionChanged, AddressOf FixuptblTeachers
                    End If
                    ' Notifies listeners of the new collection instance without marking the
                    ' department Modified.
                    OnNavigationPropertyChanged("tblTeachers")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Backing field for the debtor billing-adjustment children.
        ''' </summary>
        Private _tblDebtorBillingAdjustments As TrackableCollection(Of tblDebtorBillingAdjustment)

        ''' <summary>
        ''' Navigation property to field tblDepartment of tblDebtorBillingAdjustment.
        ''' </summary>
        <DataMember>
        Public Property tblDebtorBillingAdjustments As TrackableCollection(Of tblDebtorBillingAdjustment)
            Get
                If _tblDebtorBillingAdjustments Is Nothing Then
                    _tblDebtorBillingAdjustments = New TrackableCollection(Of tblDebtorBillingAdjustment)
                    ' Hooks FixuptblDebtorBillingAdjustments to the collection created here.
                    AddHandler _tblDebtorBillingAdjustments.CollectionChanged, AddressOf FixuptblDebtorBillingAdjustments
                End If
                Return _tblDebtorBillingAdjustments
            End Get
            Set(value As TrackableCollection(Of tblDebtorBillingAdjustment))
                If Not Object.ReferenceEquals(_tblDebtorBillingAdjustments, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ' Like every navigation setter here, blocked once tracking is enabled.
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If _tblDebtorBillingAdjustments IsNot Nothing Then
                        RemoveHandler _tblDebtorBillingAdjustments.CollectionChanged, AddressOf FixuptblDebtorBillingAdjustments
                    End If
                    _tblDebtorBillingAdjustments = value
                    If _tblDebtorBillingAdjustments IsNot Nothing Then
                        ' One handler for the new collection, matching the one removed from the
                        ' old.
                        AddHandler _tblDebtorBillingAdjustments.CollectionChanged, AddressOf FixuptblDebtorBillingAdjustments
                    End If
                    OnNavigationPropertyChanged("tblDebtorBillingAdjustments")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Backing field for the DL invoice-line children; it is the last of the twenty-three
        ''' collections.
        ''' </summary>
        Private _tblDLInvoiceLines As TrackableCollection(Of tblDLInvoiceLine)

        ''' <summary>
        ''' Navigation property to field tblDepartment of tblDLInvoiceLine.
        ''' </summary>
        <DataMember>
        Public Property tblDLInvoiceLines As TrackableCollection(Of tblDLInvoiceLine)
            Get
                If _tblDLInvoiceLines Is Nothing Then
                    _tblDLInvoiceLines = New TrackableCollection(Of tblDLInvoiceLine)
                    ' FixuptblDLInvoiceLines runs for each later add or remove.
                    AddHandler _tblDLInvoiceLines.CollectionChanged, AddressOf FixuptblDLInvoiceLines
                End If
                Return _tblDLInvoiceLines
            End Get
            Set(value As TrackableCollection(Of tblDLInvoiceLine))
                If Not Object.ReferenceEquals(_tblDLInvoiceLines, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ' Replacement is allowed only with tracking off.
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If _tblDLInvoiceLines IsNot Nothing Then
                        RemoveHandler _tblDLInvoiceLines.CollectionChanged, AddressOf FixuptblDLInvoiceLines
                    End If
                    _tblDLInvoiceLines = value
                    If _tblDLInvoiceLines IsNot Nothing Then
                        AddHandler _tblDLInvoiceLines.CollectionChanged, AddressOf FixuptblDLInvoiceLines
                    End If
                    ' Ends the setter with a navigation notification; the tracker state is
                    ' unchanged.
                    OnNavigationPropertyChanged("tblDLInvoiceLines")
                End If
            End Set
        End Property
#End Region
#Region "ChangeTracking"

        ' This method is called whenever a reference or value property is changed. Here, we
        ' notify the ObjectChangeTracker that a property has changed to mark the object
        ' as modified so its state can be tracked.
        Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
            ' Example: an Unchanged department whose FinancialCode is edited becomes Modified. An
            ' Added one stays Added and a Deleted one stays Deleted, so an insert or a delete is
            ' never turned into an update.
            If Me.ChangeTracker.State <> ObjectState.Added AndAlso Me.ChangeTracker.State <> ObjectState.Deleted Then
                Me.ChangeTracker.State = ObjectState.Modified
            End If
            ' Raised after the state update, so a listener that reads ChangeTracker.State sees the
            ' new state.
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ' This method is called whenever a navigation property is changed.
        Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
            ' Leaves the tracker state alone; collection membership changes are recorded by the
            ' fix-up handlers instead.
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub
#Region "INotifyPropertyChanged Members"
        ''' <summary>
        ''' Declared Private but implementing the interface event, so listeners can subscribe only
        ''' through an INotifyPropertyChanged reference. The child collections' CollectionChanged
        ''' events are separate and are not forwarded here.
        ''' </summary>
        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
#End Region

        ''' <summary>
        ''' Skipped by binary serialization; the data-contract serializer still carries the tracker
        ''' through the ChangeTracker property.
        ''' </summary>
        <NonSerialized> _
        Private _changeTracker As ObjectChangeTracker

        ''' <summary>
        ''' Its setter is also what deserialization uses, so a tracker read from the stream gets the
        ''' state-change handler attached.
        ''' </summary>
        <DataMember> _
        Public Property ChangeTracker As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get
                ' Created on first access and subscribed at once, so a move to Deleted reaches
                ' HandleObjectStateChanging even when no tracker was ever assigned.
                If _changeTracker Is Nothing Then
                    _changeTracker = New ObjectChangeTracker()
                    ' The constructor's first setter call already comes through this getter, so
                    ' every instance has a subscribed tracker from construction on.
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                Return _changeTracker
            End Get
            Set(value As ObjectChangeTracker)
                If _changeTracker IsNot Nothing Then
                    ' Unsubscribes from the outgoing tracker so its later state changes no longer
                    ' clear this department's collections.
                    RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                _changeTracker = value
                ' Assigning the tracker already held removes and then re-adds the handler, leaving
                ' exactly one subscription.
                If _changeTracker IsNot Nothing Then
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
            End Set
        End Property

        Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
            ' Only a move to Deleted matters; other state changes leave the collections as they
            ' are.
            If e.NewState = ObjectState.Deleted Then
                ' Runs while the state is changing, so the children are released from this
                ' department as part of the delete.
                ClearNavigationProperties()
            End If
        End Sub

        ''' <summary>
        ''' True only between OnDeserializingMethod and OnDeserializedMethod.
        ''' </summary>
        Private _isDeserializing As Boolean

        ' Returns whether or not the ObjectChangeTracker is currently being synchronized with the child collections
        Protected Property IsDeserializing() As Boolean
            Get
                Return _isDeserializing
            End Get
            Private Set(value As Boolean)
                _isDeserializing = value
            End Set
        End Property

        ' This method is called when the object graph has completedly deserialized and
        ' change tracking should begin.
        <Global.System.Runtime.Serialization.OnDeserializing()> _
        Public Sub OnDeserializingMethod(ByVal context As Global.System.Runtime.Serialization.StreamingContext)
            ' Set before any member is read, so every collection change raised while the graph is
            ' rebuilt is ignored by the Fixup handlers.
            IsDeserializing = True
        End Sub

        <Global.System.Runtime.Serialization.OnDeserialized()> _
        Public Sub OnDeserializedMethod(ByVal context As Global.System.Runtime.Serialization.StreamingContext)
            ' The order matters. The flag is cleared first and tracking starts after it, so once
            ' this returns, later additions to the collections are both linked and recorded.
            IsDeserializing = False
            ' From here on, the navigation setters throw and the Department key can change only in
            ' the Added state.
            ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        ' This method is used by the framework and does not need to be called.
        Protected Overridable Sub ClearNavigationProperties()
            ' Each getter creates its collection if it is still Nothing, so no call here meets a
            ' null. Cleared children get their back-references reset only if Clear raises
            ' CollectionChanged with OldItems. An event without OldItems passes through both
            ' fix-up blocks without changing anything.
            tblCashPaids.Clear()
            tblCheques.Clear()
            tblCLCreditLines.Clear()
            tblCLInvoiceLines.Clear()
            tblCreditTransfers.Clear()
            tblDLCreditLines.Clear()
            tblDLCreditLineSubmissions.Clear()
            tblInternalBillingLines.Clear()
            tblJournalLines.Clear()
            tblOpportunities.Clear()
            tblParameterAccountings.Clear()
            tblPupilTuitionCredits.Clear()
            tblResourceApplications.Clear()
            tblResourceGroups.Clear()
            tblSubscriptions.Clear()
            tblSubscriptionApplications.Clear()
            tblCentres.Clear()
            tblGroups.Clear()
            tblSchools.Clear()
            tblParameterFinances.Clear()
            tblTeachers.Clear()
            tblDebtorBillingAdjustments.Clear()
            tblDLInvoiceLines.Clear()
        End Sub

        ' This method is called by the framework and does not need to be called directly.
        Private Sub FixuptblCashPaids(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
            ' While deserializing, adding loaded children must not count as user edits, so the
            ' handler returns before setting any back-reference or recording anything.
            If Me.IsDeserializing Then
                Return
            End If

            ' NewItems is filled for adds and replacements. In a Replace, both NewItems and
            ' OldItems are set and this block runs first, so the incoming item is linked before
            ' the outgoing one is unlinked.
            If e.NewItems IsNot Nothing Then
                For Each item As tblCashPaid In e.NewItems
                    ' Points the child at this department whether or not tracking is on.
                    item.tblDepartment = Me
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        ' A child added to a tracked department starts tracking too, so its own
                        ' later edits are recorded.
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            item.StartTracking()
                        End If
                        ' The string must equal the navigation property's name, since the tracker
                        ' files the item under it.
                        Me.ChangeTracker.RecordAdditionToCollectionProperties("tblCashPaids", item)
                    End If
                Next
            End If
            ' OldItems is filled for removals and replacements.
            If e.OldItems IsNot Nothing Then
                For Each item As tblCashPaid In e.OldItems
                    ' Clears the back-reference only if the child still points here. Example: a
                    ' payment added to department B gets tblDepartment = B; when it is then
                    ' removed from A, this check sees B, not A, and leaves the link alone.
                    If Object.ReferenceEquals(item.tblDepartment, Me) Then
                        item.tblDepartment = Nothing
                    End If
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        ' Removals are recorded only while tracking is on; with tracking off the
                        ' link is still cleared but nothing is recorded.
                        Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblCashPaids", item)
                    End If
                Next
            End If
        End Sub

        ' This method is called by the framework and does not need to be called directly.
        Private Sub FixuptblCheques(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
            ' Same early return as the other handlers: deserialization must not link or record
            ' cheques.
            If Me.IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                For Each item As tblCheque In e.NewItems
                    ' Each added cheque now points at this department.
                    item.tblDepartment = Me
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            ' Starts tracking on a cheque that was not yet tracked, so later edits
                            ' to it are recorded.
                            item.StartTracking()
                        End If
                        Me.ChangeTracker.RecordAdditionToCollectionProperties("tblCheques", item)
                    End If
                Next
            End If
            If e.OldItems IsNot Nothing Then
                For Each item As tblCheque In e.OldItems
                    ' Leaves a cheque alone if it has already been re-pointed at another
                    ' department.
                    If Object.ReferenceEquals(item.tblDepartment, Me) Then
                        item.tblDepartment = Nothing
                    End If
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblCheques", item)
                    End If
                Next
            End If
        End Sub

        ' This method is called by the framework and does not need to be called directly.
        Private Sub FixuptblCLCreditLines(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
            ' Loaded CL credit lines are not fixed up during deserialization.
            If Me.IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                For Each item As tblCLCreditLine In e.NewItems
                    ' Links the line to this department.
                    item.tblDepartment = Me
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            item.StartTracking()
                        End If
                        ' Records the addition under tblCLCreditLines only while this department
                        ' is tracking.
                        Me.ChangeTracker.RecordAdditionToCollectionProperties("tblCLCreditLines", item)
                    End If
                Next
            End If
            If e.OldItems IsNot Nothing Then
                For Each item As tblCLCreditLine In e.OldItems
                    ' Only a line still pointing here has its link cleared.
                    If Object.ReferenceEquals(item.tblDepartment, Me) Then
                        item.tblDepartment = Nothing
                    End If
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblCLCreditLines", item)
                    End If
                Next
            End If
        End Sub

        ' This method is called by the framework and does not need to be called directly.
        Private Sub FixuptblCLInvoiceLines(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
            ' Returns at once during deserialization.
            If Me.IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                For Each item As tblCLInvoiceLine In e.NewItems
                    ' Sets the invoice line's department before any tracking step, so the link
                    ' exists even when tracking is off.
                    item.tblDepartment = Me
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            item.StartTracking()
                        End If
                        ' The recorded key is tblCLInvoiceLines, the property's name.
                        Me.ChangeTracker.RecordAdditionToCollectionProperties("tblCLInvoiceLines", item)
                    End If
                Next
            End If
            If e.OldItems IsNot Nothing Then
                For Each item As tblCLInvoiceLine In e.OldItems
                    ' A line already moved to another department keeps its new link.
                    If Object.ReferenceEquals(item.tblDepartment, Me) Then
                        item.tblDepartment = Nothing
                    End If
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblCLInvoiceLines", item)
                    End If
                Next
            End If
        End Sub

        ' This method is called by the framework and does not need to be called directly.
        Private Sub FixuptblCreditTransfers(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
            ' No fix-ups while the graph is being read back.
            If Me.IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                For Each item As tblCreditTransfer In e.NewItems
                    ' Each added transfer is pointed at this department.
                    item.tblDepartment = Me
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            ' Tracking on the child is switched on only if it is off, so a child
                            ' that is already tracked is left as it is.
                            item.StartTracking()
                        End If
                        Me.ChangeTracker.RecordAdditionToCollectionProperties("tblCreditTransfers", item)
                    End If
                Next
            End If
            If e.OldItems IsNot Nothing Then
                For Each item As tblCreditTransfer In e.OldItems
                    If Object.ReferenceEquals(item.tblDepartment, Me) Then
                        item.tblDepartment = Nothing
                    End If
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        ' Recorded under tblCreditTransfers only while tracking is on.
                        Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblCreditTransfers", item)
                    End If
                Next
            End If
        End Sub

        ' This method is called by the framework and does not need to be called directly.
        Private Sub FixuptblDLCreditLines(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
            ' Skips linking and recording during deserialization.
            If Me.IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                For Each item As tblDLCreditLine In e.NewItems
                    ' Links the DL credit line to this department.
                    item.tblDepartment = Me
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            item.StartTracking()
                        End If
                        ' Recorded only when this department is tracking; untracked additions
                        ' leave no record.
                        Me.ChangeTracker.RecordAdditionToCollectionProperties("tblDLCreditLines", item)
                    End If
                Next
            End If
            If e.OldItems IsNot Nothing Then
                For Each item As tblDLCreditLine In e.OldItems
                    ' Clears the link only if it still refers to this department.
                    If Object.ReferenceEquals(item.tblDepartment, Me) Then
                        item.tblDepartment = Nothing
                    End If
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblDLCreditLines", item)
                    End If
                Next
            End If
        End Sub

        ' This method is called by the framework and does not need to be called directly.
        Private Sub FixuptblDLCreditLineSubmissions(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
            ' Same deserialization guard as the other handlers.
            If Me.IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                For Each item As tblDLCreditLineSubmission In e.NewItems
                    ' Each added submission points back here.
                    item.tblDepartment = Me
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            item.StartTracking()
                        End If
                        ' Filed under tblDLCreditLineSubmissions in the tracker.
                        Me.ChangeTracker.RecordAdditionToCollectionProperties("tblDLCreditLineSubmissions", item)
                    End If
                Next
            End If
            If e.OldItems IsNot Nothing Then
                For Each item As tblDLCreditLineSubmission In e.OldItems
                    ' A submission that now belongs to another department is not unlinked.
                    If Object.ReferenceEquals(item.tblDepartment, Me) Then
                        item.tblDepartment = Nothing
                    End If
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblDLCreditLineSubmissions", item)
                    End If
                Next
            End If
        End Sub

        ' This method is called by the framework and does not need to be called directly.
        Private Sub FixuptblInternalBillingLines(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
            ' Ignored while deserializing.
            If Me.IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                For Each item As tblInternalBillingLine In e.NewItems
                    ' Sets the billing line's department to this one.
                    item.tblDepartment = Me
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            ' Brings an untracked line under tracking so its later edits are
                            ' recorded.
                            item.StartTracking()
                        End If
                        Me.ChangeTracker.RecordAdditionToCollectionProperties("tblInternalBillingLines", item)
                    End If
                Next
            End If
            If e.OldItems IsNot Nothing Then
                For Each item As tblInternalBillingLine In e.OldItems
                    ' Unlinks only lines still pointing here.
                    If Object.ReferenceEquals(item.tblDepartment, Me) Then
                        item.tblDepartment = Nothing
                    End If
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblInternalBillingLines", item)
                    End If
                Next
            End If
        End Sub

        ' This method is called by the framework and does not need to be called directly.
        Private Sub FixuptblJournalLines(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
            ' No changes are made while the graph is being rebuilt.
            If Me.IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                For Each item As tblJournalLine In e.NewItems
                    ' Each added journal line now refers to this department.
                    item.tblDepartment = Me
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            item.StartTracking()
                        End If
                        ' Recorded under tblJournalLines, the name the tracker uses for this
                        ' collection.
                        Me.ChangeTracker.RecordAdditionToCollectionProperties("tblJournalLines", item)
                    End If
                Next
            End If
            If e.OldItems IsNot Nothing Then
                For Each item As tblJournalLine In e.OldItems
                    ' Leaves a line that has already moved elsewhere untouched.
                    If Object.ReferenceEquals(item.tblDepartment, Me) Then
                        item.tblDepartment = Nothing
                    End If
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblJournalLines", item)
                    End If
                Next
            End If
        End Sub

        ' This method is called by the framework and does not need to be called directly.
        Private Sub FixuptblOpportunities(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
            ' Deserialization guard.
            If Me.IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                For Each item As tblOpportunity In e.NewItems
                    ' Links each added opportunity to this department.
                    item.tblDepartment = Me
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            item.StartTracking()
                        End If
                        ' Filed under the property name tblOpportunities.
                        Me.ChangeTracker.RecordAdditionToCollectionProperties("tblOpportunities", item)
                    End If
                Next
            End If
            If e.OldItems IsNot Nothing Then
                For Each item As tblOpportunity In e.OldItems
                    ' Only an opportunity still pointing here loses its link.
                    If Object.ReferenceEquals(item.tblDepartment, Me) Then
                        item.tblDepartment = Nothing
                    End If
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblOpportunities", item)
                    End If
                Next
            End If
        End Sub

        ' This method is called by the framework and does not need to be called directly.
        Private Sub FixuptblParameterAccountings(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
            ' Returns at once while deserializing.
            If Me.IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                For Each item As tblParameterAccounting In e.NewItems
                    ' Points each added accounting parameter at this department.
                    item.tblDepartment = Me
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            item.StartTracking()
                        End If
                        ' Recorded only while this department is tracking.
                        Me.ChangeTracker.RecordAdditionToCollectionProperties("tblParameterAccountings", item)
                    End If
                Next
            End If
            If e.OldItems IsNot Nothing Then
                For Each item As tblParameterAccounting In e.OldItems
                    ' The reference check keeps a parameter that has moved to another department
                    ' linked there.
                    If Object.ReferenceEquals(item.tblDepartment, Me) Then
                        item.tblDepartment = Nothing
                    End If
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblParameterAccountings", item)
                    End If
                Next
            End If
        End Sub

        ' This method is called by the framework and does not need to be called directly.
        Private Sub FixuptblPupilTuitionCredits(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
            ' No fix-up during deserialization.
            If Me.IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                For Each item As tblPupilTuitionCredit In e.NewItems
                    ' Sets each added credit's department.
                    item.tblDepartment = Me
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            ' Starts tracking on the credit if it was off.
                            item.StartTracking()
                        End If
                        Me.ChangeTracker.RecordAdditionToCollectionProperties("tblPupilTuitionCredits", item)
                    End If
                Next
            End If
            If e.OldItems IsNot Nothing Then
                For Each item As tblPupilTuitionCredit In e.OldItems
                    If Object.ReferenceEquals(item.tblDepartment, Me) Then
                        item.tblDepartment = Nothing
                    End If
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        ' Removal recorded under tblPupilTuitionCredits when tracking is on.
                        Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblPupilTuitionCredits", item)
                    End If
                Next
            End If
        End Sub

        ' This method is called by the framework and does not need to be called directly.
        Private Sub FixuptblResourceApplications(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
            ' Skipped while deserializing.
            If Me.IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                For Each item As tblResourceApplication In e.NewItems
                    ' Links the application to this department.
                    item.tblDepartment = Me
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            item.StartTracking()
                        End If
                        ' Recorded under tblResourceApplications.
                        Me.ChangeTracker.RecordAdditionToCollectionProperties("tblResourceApplications", item)
                    End If
                Next
            End If
            If e.OldItems IsNot Nothing Then
                For Each item As tblResourceApplication In e.OldItems
                    ' Clears the link only if it still points here.
                    If Object.ReferenceEquals(item.tblDepartment, Me) Then
                        item.tblDepartment = Nothing
                    End If
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblResourceApplications", item)
                    End If
                Next
            End If
        End Sub

        ' This method is called by the framework and does not need to be called directly.
        Private Sub FixuptblResourceGroups(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
            ' Same guard as above.
            If Me.IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                For Each item As tblResourceGroup In e.NewItems
                    ' Each added resource group points back here.
                    item.tblDepartment = Me
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            ' An untracked group starts tracking here.
                            item.StartTracking()
                        End If
                        Me.ChangeTracker.RecordAdditionToCollectionProperties("tblResourceGroups", item)
                    End If
                Next
            End If
            If e.OldItems IsNot Nothing Then
                For Each item As tblResourceGroup In e.OldItems
                    ' A group already moved elsewhere is left alone.
                    If Object.ReferenceEquals(item.tblDepartment, Me) Then
                        item.tblDepartment = Nothing
                    End If
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblResourceGroups", item)
                    End If
                Next
            End If
        End Sub

        ' This method is called by the framework and does not need to be called directly.
        Private Sub FixuptblSubscriptions(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
            ' Ignored during deserialization.
            If Me.IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                For Each item As tblSubscription In e.NewItems
                    ' Links the subscription to this department.
                    item.tblDepartment = Me
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            item.StartTracking()
                        End If
                        ' Recorded only while tracking is on.
                        Me.ChangeTracker.RecordAdditionToCollectionProperties("tblSubscriptions", item)
                    End If
                Next
            End If
            If e.OldItems IsNot Nothing Then
                For Each item As tblSubscription In e.OldItems
                    ' Only subscriptions still pointing here are unlinked.
                    If Object.ReferenceEquals(item.tblDepartment, Me) Then
                        item.tblDepartment = Nothing
                    End If
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblSubscriptions", item)
                    End If
                Next
            End If
        End Sub

        ' This method is called by the framework and does not need to be called directly.
        Private Sub FixuptblSubscriptionApplications(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
            ' Deserialization guard.
            If Me.IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                For Each item As tblSubscriptionApplication In e.NewItems
                    ' Sets each added application's department.
                    item.tblDepartment = Me
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            item.StartTracking()
                        End If
                        ' Filed under tblSubscriptionApplications.
                        Me.ChangeTracker.RecordAdditionToCollectionProperties("tblSubscriptionApplications", item)
                    End If
                Next
            End If
            If e.OldItems IsNot Nothing Then
                For Each item As tblSubscriptionApplication In e.OldItems
                    ' Leaves an application already moved elsewhere linked to its new department.
                    If Object.ReferenceEquals(item.tblDepartment, Me) Then
                        item.tblDepartment = Nothing
                    End If
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblSubscriptionApplications", item)
                    End If
                Next
            End If
        End Sub

        ' This method is called by the framework and does not need to be called directly.
        Private Sub FixuptblCentres(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
            ' Skipped while deserializing.
            If Me.IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                For Each item As tblCentre In e.NewItems
                    ' Each added centre now refers to this department.
                    item.tblDepartment = Me
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            ' Starts tracking on a centre that was untracked.
                            item.StartTracking()
                        End If
                        Me.ChangeTracker.RecordAdditionToCollectionProperties("tblCentres", item)
                    End If
                Next
            End If
            If e.OldItems IsNot Nothing Then
                For Each item As tblCentre In e.OldItems
                    ' Clears a centre's link only if it still refers here.
                    If Object.ReferenceEquals(item.tblDepartment, Me) Then
                        item.tblDepartment = Nothing
                    End If
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblCentres", item)
                    End If
                Next
            End If
        End Sub

        ' This method is called by the framework and does not need to be called directly.
        Private Sub FixuptblGroups(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
            ' Returns early during deserialization.
            If Me.IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                For Each item As tblGroup In e.NewItems
                    ' Links the group to this department.
                    item.tblDepartment = Me
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            item.StartTracking()
                        End If
                        ' Recorded under tblGroups while tracking.
                        Me.ChangeTracker.RecordAdditionToCollectionProperties("tblGroups", item)
                    End If
                Next
            End If
            If e.OldItems IsNot Nothing Then
                For Each item As tblGroup In e.OldItems
                    ' A group already re-pointed elsewhere is untouched.
                    If Object.ReferenceEquals(item.tblDepartment, Me) Then
                        item.tblDepartment = Nothing
                    End If
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblGroups", item)
                    End If
                Next
            End If
        End Sub

        ' This method is called by the framework and does not need to be called directly.
        Private Sub FixuptblSchools(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
            ' No fix-ups while the graph is read back.
            If Me.IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                For Each item As tblSchool In e.NewItems
                    ' Each added school points back here.
                    item.tblDepartment = Me
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            item.StartTracking()
                        End If
                        ' Filed under tblSchools.
                        Me.ChangeTracker.RecordAdditionToCollectionProperties("tblSchools", item)
                    End If
                Next
            End If
            If e.OldItems IsNot Nothing Then
                For Each item As tblSchool In e.OldItems
                    ' Unlinks only schools still pointing here.
                    If Object.ReferenceEquals(item.tblDepartment, Me) Then
                        item.tblDepartment = Nothing
                    End If
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblSchools", item)
                    End If
                Next
            End If
        End Sub

        ' This method is called by the framework and does not need to be called directly.
        Private Sub FixuptblParameterFinances(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
            ' Deserialization guard.
            If Me.IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                For Each item As tblParameterFinance In e.NewItems
                    ' Links the finance parameter to this department.
                    item.tblDepartment = Me
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            ' Starts tracking on the parameter if it was off.
                            item.StartTracking()
                        End If
                        Me.ChangeTracker.RecordAdditionToCollectionProperties("tblParameterFinances", item)
                    End If
                Next
            End If
            If e.OldItems IsNot Nothing Then
                For Each item As tblParameterFinance In e.OldItems
                    ' Only a parameter still pointing here is unlinked.
                    If Object.ReferenceEquals(item.tblDepartment, Me) Then
                        item.tblDepartment = Nothing
                    End If
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblParameterFinances", item)
                    End If
                Next
            End If
        End Sub

        ' This method is called by the framework and does not need to be called directly.
        Private Sub FixuptblTeachers(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
            ' Skipped while deserializing.
            If Me.IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                For Each item As tblTeacher In e.NewItems
                    ' Each added teacher now refers to this department.
                    item.tblDepartment = Me
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            item.StartTracking()
                        End If
                        ' Recorded under tblTeachers only while tracking is on.
                        Me.ChangeTracker.RecordAdditionToCollectionProperties("tblTeachers", item)
                    End If
                Next
            End If
            If e.OldItems IsNot Nothing Then
                For Each item As tblTeacher In e.OldItems
                    ' A teacher already moved to another department keeps that link.
                    If Object.ReferenceEquals(item.tblDepartment, Me) Then
                        item.tblDepartment = Nothing
                    End If
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblTeachers", item)
                    End If
                Next
            End If
        End Sub

        ' This method is called by the framework and does not need to be called directly.
        Private Sub FixuptblDebtorBillingAdjustments(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
            ' Returns early during deserialization.
            If Me.IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                For Each item As tblDebtorBillingAdjustment In e.NewItems
                    ' Links the adjustment to this department.
                    item.tblDepartment = Me
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            item.StartTracking()
                        End If
                        ' Filed under tblDebtorBillingAdjustments.
                        Me.ChangeTracker.RecordAdditionToCollectionProperties("tblDebtorBillingAdjustments", item)
                    End If
                Next
            End If
            If e.OldItems IsNot Nothing Then
                For Each item As tblDebtorBillingAdjustment In e.OldItems
                    ' Clears the link only when it still refers here.
                    If Object.ReferenceEquals(item.tblDepartment, Me) Then
                        item.tblDepartment = Nothing
                    End If
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblDebtorBillingAdjustments", item)
                    End If
                Next
            End If
        End Sub

        ' This method is called by the framework and does not need to be called directly.
        Private Sub FixuptblDLInvoiceLines(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
            ' Same deserialization guard as every handler in this class.
            If Me.IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                For Each item As tblDLInvoiceLine In e.NewItems
                    ' Each added DL invoice line points back here.
                    item.tblDepartment = Me
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            ' Starts tracking on the line if it was off.
                            item.StartTracking()
                        End If
                        Me.ChangeTracker.RecordAdditionToCollectionProperties("tblDLInvoiceLines", item)
                    End If
                Next
            End If
            If e.OldItems IsNot Nothing Then
                For Each item As tblDLInvoiceLine In e.OldItems
                    ' Leaves a line already moved elsewhere linked to its new department.
                    If Object.ReferenceEquals(item.tblDepartment, Me) Then
                        item.tblDepartment = Nothing
                    End If
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        ' Recorded under tblDLInvoiceLines while tracking is on.
                        Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblDLInvoiceLines", item)
                    End If
                Next
            End If
        End Sub
#End Region
    End Class
End Namespace
