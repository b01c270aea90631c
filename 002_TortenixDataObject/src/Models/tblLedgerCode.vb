' Holds one ledger code record as a self-tracking, serializable entity: a Guid key, five editable
' values and twenty-two collections of related records that each point back to this code. Property
' setters pass the old value to an ObjectChangeTracker and move the object to Modified. Each
' collection's CollectionChanged event runs a matching Fixup handler, which sets or clears the
' child's back-reference and, while tracking is on, records the addition or removal. When the
' tracker's state changes to Deleted, every collection is emptied. Clone and ordinary
' deserialization share one path: fixups are suppressed while members are read, and tracking is
' switched on once reading finishes.
Imports Tortenix.Manager.DataObject
Imports System.Runtime.Serialization

Namespace Models
''' <summary>
''' Serializable allows field-based binary serialization, and DataContract with IsReference set to
''' True makes DataContractSerializer write each object once and refer to it by id after that.
''' Shared children and the child-to-parent cycles built by the Fixup handlers therefore survive a
''' round trip instead of recursing without end. Each KnownType lists the element type of one
''' navigation collection, so the serializer can read those entities back when they appear inside
''' this graph.
''' </summary>
<Serializable()>
<DataContract(IsReference:=True)>
<KnownType(GetType(tblActivity))> _
<KnownType(GetType(tblCoachRoute))> _
<KnownType(GetType(tblDLCreditLine))> _
<KnownType(GetType(tblDLCreditLineSubmission))> _
<KnownType(GetType(tblInternalBillingLine))> _
<KnownType(GetType(tblJournalLine))> _
<KnownType(GetType(tblPayslipSubLine))> _
<KnownType(GetType(tblProduct))> _
<KnownType(GetType(tblPupilTuitionCredit))> _
<KnownType(GetType(tblResourceGroup))> _
<KnownType(GetType(tblSchoolBilling))> _
<KnownType(GetType(tblSubscription))> _
<KnownType(GetType(tblSubscriptionApplication))> _
<KnownType(GetType(tblTeacherPayment))> _
<KnownType(GetType(tblActivityRate))> _
<KnownType(GetType(tblEvent))> _
<KnownType(GetType(tblGroup))> _
<KnownType(GetType(tblParameterFinance))> _
<KnownType(GetType(tblDebtorBillingAdjustment))> _
<KnownType(GetType(tblDLInvoiceLine))> _
<KnownType(GetType(tblTeacherPayClaim))> _
Public Class tblLedgerCode
    Implements IRecordCard
    Implements IObjectWithChangeTracker
    Implements System.ComponentModel.INotifyPropertyChanged

    #Region "Primitive Properties"

    ''' <summary>
    ''' Each default is assigned through its property setter rather than its backing field.
    ''' Constructing an instance therefore creates the change tracker lazily, passes each prior
    ''' value to RecordOriginalValue and raises PropertyChanged. The key is a fresh Guid, and the
    ''' three strings start non-null. DataContractSerializer does not run constructors, so a cloned
    ''' or deserialized copy gets none of these defaults and holds whatever the stream carried.
    ''' </summary>
    Public Sub New()
        Me.LedgerCodeId = Guid.NewGuid()
        Me.LedgerCodeDsc = ""
        Me.LedgerCodeShortDsc = ""
        Me.RequiresFinanceSync = True
        Me.ExternalSyncCode = ""
    End Sub

    ''' <summary>
    ''' The record-card description is the long description, read live from the property, so a
    ''' rename shows up the next time it is read.
    ''' </summary>
    Public ReadOnly Property RecordCardDsc As String Implements IRecordCard.RecordCardDsc
        Get
            Return Me.LedgerCodeDsc
        End Get
    End Property

    ''' <summary>
    ''' Exposes the same Guid that EntityKey returns, so the record-card view and the
    ''' change-tracking view identify this record by one value.
    ''' </summary>
    Public ReadOnly Property RecordCardID As System.Guid Implements IRecordCard.RecordCardID
        Get
            Return Me.LedgerCodeId
        End Get
    End Property

    ''' <summary>
    ''' A fixed column name is returned, independent of the key property's own name or value.
    ''' </summary>
    Public ReadOnly Property RecordCardIDColumnName As String Implements IRecordCard.RecordCardIDColumnName
        Get
            Return "LedgerCode"
        End Get
    End Property

    ''' <summary>
    ''' Goes through the Archive property setter, so archiving records the previous flag, marks the
    ''' entity Modified and notifies binding like any other edit.
    ''' </summary>
    Public Sub SetArchive(Archive As Boolean) Implements IRecordCard.SetArchive
        Me.Archive = Archive
    End Sub

    ''' <summary>
    ''' Reads the Archive property, which returns the backing field unchanged.
    ''' </summary>
    Public Function GetArchive() As Boolean Implements IRecordCard.GetArchive
        Return Archive
    End Function

    ''' <summary>
    ''' Deletion is delegated to MarkAsDeleted on the tracked entity. When the tracker's state moves
    ''' to Deleted, HandleObjectStateChanging empties every navigation collection.
    ''' </summary>
    Public Sub Delete() Implements IRecordCard.Delete
        Me.MarkAsDeleted()
    End Sub

    ''' <summary>
    ''' Reads the backing field directly. This returns the key without touching the ChangeTracker
    ''' property, so calling it never creates a tracker.
    ''' </summary>
    Public Function EntityKey() As System.Guid Implements IObjectWithChangeTracker.EntityKey
        Return Me._ledgerCodeId
    End Function

    ''' <summary>
    ''' Returns a fixed display name for this kind of record. It does not depend on the record's
    ''' contents.
    ''' </summary>
    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return "Ledger Code"
    End Function

    ''' <summary>
    ''' A new list is built on each call, so a caller may change it without affecting later calls.
    ''' It names only the five editable values, in declaration order. The key and the navigation
    ''' collections are left out, so anything driven by this list never offers them for editing.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        Dim DataboundProperties As New List(Of String)
        DataboundProperties.Add("LedgerCodeDsc")
        DataboundProperties.Add("LedgerCodeShortDsc")
        DataboundProperties.Add("RequiresFinanceSync")
        DataboundProperties.Add("ExternalSyncCode")
        DataboundProperties.Add("Archive")
        Return DataboundProperties
    End Function

    ''' <summary>
    ''' Returns Nothing for every foreign-key name it is given. No parent entity type is reported
    ''' for this record, and the name is only lower-cased.
    ''' </summary>
    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
        Dim ForeignKeyPropertyNameLower As String = ForeignKeyPropertyName.ToLower
        Return Nothing
    End Function

    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return ""
    End Function

    ''' <summary>
    ''' Adds a child to the one collection that matches its exact runtime type. The add raises
    ''' CollectionChanged, so the collection's Fixup handler then sets the child's back-reference to
    ''' this ledger code and records the addition when tracking is on. A Nothing argument fails at
    ''' GetType before any branch is tried.
    ''' </summary>
    Public Function AddEntityToCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
        Dim TypeOfEntity As Type = Entity.GetType
        ' The Is comparison tests type identity, not inheritance, so an instance of a subclass of
        ' a listed type matches no branch and the method returns False. For example, passing a
        ' tblJournalLine adds it to tblJournalLines and returns True.
        If TypeOfEntity Is GetType(tblActivity) Then
            Me.tblActivities.Add(CType(Entity, tblActivity))
            Return True
        ElseIf TypeOfEntity Is GetType(tblCoachRoute) Then
            Me.tblCoachRoutes.Add(CType(Entity, tblCoachRoute))
            Return True
        ElseIf TypeOfEntity Is GetType(tblDLCreditLine) Then
            Me.tblDLCreditLines.Add(CType(Entity, tblDLCreditLine))
            Return True
        ElseIf TypeOfEntity Is GetType(tblDLCreditLineSubmission) Then
            Me.tblDLCreditLineSubmissions.Add(CType(Entity, tblDLCreditLineSubmission))
            Return True
        ElseIf TypeOfEntity Is GetType(tblInternalBillingLine) Then
            Me.tblInternalBillingLines.Add(CType(Entity, tblInternalBillingLine))
            Return True
        ElseIf TypeOfEntity Is GetType(tblJournalLine) Then
            Me.tblJournalLines.Add(CType(Entity, tblJournalLine))
            Return True
        ElseIf TypeOfEntity Is GetType(tblPayslipSubLine) Then
            Me.tblPayslipSubLines.Add(CType(Entity, tblPayslipSubLine))
            Return True
        ElseIf TypeOfEntity Is GetType(tblProduct) Then
            Me.tblProducts.Add(CType(Entity, tblProduct))
            Return True
        ElseIf TypeOfEntity Is GetType(tblPupilTuitionCredit) Then
            Me.tblPupilTuitionCredits.Add(CType(Entity, tblPupilTuitionCredit))
            Return True
        ElseIf TypeOfEntity Is GetType(tblResourceGroup) Then
            Me.tblResourceGroups.Add(CType(Entity, tblResourceGroup))
            Return True
        ElseIf TypeOfEntity Is GetType(tblSchoolBilling) Then
            Me.tblSchoolBillings.Add(CType(Entity, tblSchoolBilling))
            Return True
        ElseIf TypeOfEntity Is GetType(tblSubscription) Then
            Me.tblSubscriptions.Add(CType(Entity, tblSubscription))
            Return True
        ElseIf TypeOfEntity Is GetType(tblSubscriptionApplication) Then
            Me.tblSubscriptionApplications.Add(CType(Entity, tblSubscriptionApplication))
            Return True
        ElseIf TypeOfEntity Is GetType(tblTeacherPayment) Then
            Me.tblTeacherPayments.Add(CType(Entity, tblTeacherPayment))
            Return True
        ElseIf TypeOfEntity Is GetType(tblActivityRate) Then
            Me.tblActivityRates.Add(CType(Entity, tblActivityRate))
            Return True
        ElseIf TypeOfEntity Is GetType(tblEvent) Then
            Me.tblEvents.Add(CType(Entity, tblEvent))
            Return True
        ElseIf TypeOfEntity Is GetType(tblGroup) Then
            Me.tblGroups.Add(CType(Entity, tblGroup))
            Return True
        ElseIf TypeOfEntity Is GetType(tblParameterFinance) Then
            ' A tblParameterFinance is added to the hires collection, so the add sets its
            ' tblLedgerCodeByDefaultLedgerCodeForHires reference.
            Me.tblParameterFinanceByDefaultLedgerCodeForHires.Add(CType(Entity, tblParameterFinance))
            Return True
        ElseIf TypeOfEntity Is GetType(tblParameterFinance) Then
            Me.tblParameterFinanceByDDLedgerCodeID.Add(CType(Entity, tblParameterFinance))
            Return True
        ElseIf TypeOfEntity Is GetType(tblDebtorBillingAdjustment) Then
            Me.tblDebtorBillingAdjustments.Add(CType(Entity, tblDebtorBillingAdjustment))
            Return True
        ElseIf TypeOfEntity Is GetType(tblDLInvoiceLine) Then
            Me.tblDLInvoiceLines.Add(CType(Entity, tblDLInvoiceLine))
            Return True
        ElseIf TypeOfEntity Is GetType(tblTeacherPayClaim) Then
            Me.tblTeacherPayClaims.Add(CType(Entity, tblTeacherPayClaim))
            Return True
        End If
        ' Reached only when the entity's exact type is none of the listed child types. In that
        ' case no collection is touched and the caller learns that nothing was added.
        Return False
    End Function

    ''' <summary>
    ''' Mirrors AddEntityToCollection, dispatching on exact runtime type. Removal raises
    ''' CollectionChanged, so the Fixup handler clears the child's back-reference only if it still
    ''' points at this ledger code.
    ''' </summary>
    Public Function RemoveEntityFromCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        Dim TypeOfEntity As Type = Entity.GetType
        If TypeOfEntity Is GetType(tblActivity) Then
            ' The Boolean result of Remove is discarded. The method returns True whenever the type
            ' matches, even if the item was not in the collection and nothing changed.
            Me.tblActivities.Remove(CType(Entity, tblActivity))
            Return True
        ElseIf TypeOfEntity Is GetType(tblCoachRoute) Then
            Me.tblCoachRoutes.Remove(CType(Entity, tblCoachRoute))
            Return True
        ElseIf TypeOfEntity Is GetType(tblDLCreditLine) Then
            Me.tblDLCreditLines.Remove(CType(Entity, tblDLCreditLine))
            Return True
        ElseIf TypeOfEntity Is GetType(tblDLCreditLineSubmission) Then
            Me.tblDLCreditLineSubmissions.Remove(CType(Entity, tblDLCreditLineSubmission))
            Return True
        ElseIf TypeOfEntity Is GetType(tblInternalBillingLine) Then
            Me.tblInternalBillingLines.Remove(CType(Entity, tblInternalBillingLine))
            Return True
        ElseIf TypeOfEntity Is GetType(tblJournalLine) Then
            Me.tblJournalLines.Remove(CType(Entity, tblJournalLine))
            Return True
        ElseIf TypeOfEntity Is GetType(tblPayslipSubLine) Then
            Me.tblPayslipSubLines.Remove(CType(Entity, tblPayslipSubLine))
            Return True
        ElseIf TypeOfEntity Is GetType(tblProduct) Then
            Me.tblProducts.Remove(CType(Entity, tblProduct))
            Return True
        ElseIf TypeOfEntity Is GetType(tblPupilTuitionCredit) Then
            Me.tblPupilTuitionCredits.Remove(CType(Entity, tblPupilTuitionCredit))
            Return True
        ElseIf TypeOfEntity Is GetType(tblResourceGroup) Then
            Me.tblResourceGroups.Remove(CType(Entity, tblResourceGroup))
            Return True
        ElseIf TypeOfEntity Is GetType(tblSchoolBilling) Then
            Me.tblSchoolBillings.Remove(CType(Entity, tblSchoolBilling))
            Return True
        ElseIf TypeOfEntity Is GetType(tblSubscription) Then
            Me.tblSubscriptions.Remove(CType(Entity, tblSubscription))
            Return True
        ElseIf TypeOfEntity Is GetType(tblSubscriptionApplication) Then
            Me.tblSubscriptionApplications.Remove(CType(Entity, tblSubscriptionApplication))
            Return True
        ElseIf TypeOfEntity Is GetType(tblTeacherPayment) Then
            Me.tblTeacherPayments.Remove(CType(Entity, tblTeacherPayment))
            Return True
        ElseIf TypeOfEntity Is GetType(tblActivityRate) Then
            Me.tblActivityRates.Remove(CType(Entity, tblActivityRate))
            Return True
        ElseIf TypeOfEntity Is GetType(tblEvent) Then
            Me.tblEvents.Remove(CType(Entity, tblEvent))
            Return True
        ElseIf TypeOfEntity Is GetType(tblGroup) Then
            Me.tblGroups.Remove(CType(Entity, tblGroup))
            Return True
        ElseIf TypeOfEntity Is GetType(tblParameterFinance) Then
            ' A tblParameterFinance is removed from both of its collections.
            Me.tblParameterFinanceByDefaultLedgerCodeForHires.Remove(CType(Entity, tblParameterFinance))
            Me.tblParameterFinanceByDDLedgerCodeID.Remove(CType(Entity, tblParameterFinance))
            Return True
        ElseIf TypeOfEntity Is GetType(tblParameterFinance) Then
            Me.tblParameterFinanceByDDLedgerCodeID.Remove(CType(Entity, tblParameterFinance))
            Return True
        ElseIf TypeOfEntity Is GetType(tblDebtorBillingAdjustment) Then
            Me.tblDebtorBillingAdjustments.Remove(CType(Entity, tblDebtorBillingAdjustment))
            Return True
        ElseIf TypeOfEntity Is GetType(tblDLInvoiceLine) Then
            Me.tblDLInvoiceLines.Remove(CType(Entity, tblDLInvoiceLine))
            Return True
        ElseIf TypeOfEntity Is GetType(tblTeacherPayClaim) Then
            Me.tblTeacherPayClaims.Remove(CType(Entity, tblTeacherPayClaim))
            Return True
        End If
        ' False means the entity's exact type matched none of the listed child types, so no
        ' collection was touched.
        Return False
    End Function

    ''' <summary>
    ''' Produces a deep copy by writing this object to memory with DataContractSerializer and
    ''' reading it back. Every DataMember is copied, including all reachable child entities and the
    ''' tracker state exposed through the ChangeTracker property. The copy passes through
    ''' OnDeserializingMethod and OnDeserializedMethod, so it comes back with change tracking
    ''' enabled and with its collections holding the deserialized children.
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        ' The serializer is built for the root type. Child types are found through the class's
        ' KnownType list, and reference preservation comes from the IsReference flag on the
        ' class's DataContract.
        Dim Serializer As New DataContractSerializer(GetType(tblLedgerCode))
        Using MemStream As New System.IO.MemoryStream()
            Serializer.WriteObject(MemStream, Me)
            ' Rewinds to the start of the written data. Without this, ReadObject would begin at
            ' the end of the stream and find nothing to read.
            MemStream.Position = 0
            ' The cast is to tblLedgerCode, the type the serializer was built for, and the result
            ' is returned through the IObjectWithChangeTracker interface.
            Return CType(Serializer.ReadObject(MemStream), tblLedgerCode)
        End Using
    End Function

    ''' <summary>
    ''' The key setter is guarded. Once tracking is enabled, the key may change only while the state
    ''' is Added, so a brand-new record can take a different Guid before it is saved, but a loaded
    ''' and tracked record cannot.
    ''' </summary>
    <DataMember()>
    Public Property LedgerCodeId As System.Guid
        Get
            Return _ledgerCodeId
        End Get
        Set(value As System.Guid)
            ' Assigning the same Guid is a no-op. It raises no event, passes the guard and does
            ' not change the state.
            If Not System.Object.Equals(Me._ledgerCodeId, value) Then
                ' The key check runs before the field is assigned, so a rejected change leaves the
                ' old key in place. A tracked Unchanged record given a new Guid throws here.
                If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                Throw New System.InvalidOperationException("The property 'LedgerCodeId' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                Me._ledgerCodeId = value
                ' Unlike the other setters, this one records no original value for the key. It
                ' still raises the change, which moves a tracked Unchanged record to Modified.
                OnPropertyChanged("LedgerCodeId")
            End If
        End Set
    End Property
    Private _ledgerCodeId As System.Guid

    ''' <summary>
    ''' Long description, also exposed as the record-card description.
    ''' </summary>
    <DataMember()>
    Public Property LedgerCodeDsc As String
        Get
            Return _ledgerCodeDsc
        End Get
        Set(value As String)
            ' Object.Equals treats Nothing and Nothing as equal, so reassigning an equal string,
            ' including Nothing over Nothing, neither records a value nor marks the entity
            ' Modified.
            If Not System.Object.Equals(Me._ledgerCodeDsc, value) Then
                ' The old value is handed to the tracker before the field is overwritten, so the
                ' tracker receives the value before the edit. For example, changing "A" to "B"
                ' passes "A" here, then the state becomes Modified and PropertyChanged is raised
                ' for LedgerCodeDsc.
                Me.ChangeTracker.RecordOriginalValue("LedgerCodeDsc", Me._ledgerCodeDsc)
                Me._ledgerCodeDsc = value
                OnPropertyChanged("LedgerCodeDsc")
            End If
        End Set
    End Property
    Private _ledgerCodeDsc As String

    ''' <summary>
    ''' Short description, kept separately from the long one. It follows the same compare, record,
    ''' assign and notify sequence.
    ''' </summary>
    <DataMember()>
    Public Property LedgerCodeShortDsc As String
        Get
            Return _ledgerCodeShortDsc
        End Get
        Set(value As String)
            ' An unchanged value skips the tracker entirely, so re-binding the same text does not
            ' make the record look edited.
            If Not System.Object.Equals(Me._ledgerCodeShortDsc, value) Then
                Me.ChangeTracker.RecordOriginalValue("LedgerCodeShortDsc", Me._ledgerCodeShortDsc)
                Me._ledgerCodeShortDsc = value
                OnPropertyChanged("LedgerCodeShortDsc")
            End If
        End Set
    End Property
    Private _ledgerCodeShortDsc As String

    ''' <summary>
    ''' A new instance starts with this set to True, from the constructor. Deserialized copies take
    ''' whatever value was stored.
    ''' </summary>
    <DataMember()>
    Public Property RequiresFinanceSync As Boolean
        Get
            Return _requiresFinanceSync
        End Get
        Set(value As Boolean)
            ' The Boolean is boxed for Object.Equals, which compares by value, so only a real flip
            ' from False to True or back is recorded.
            If Not System.Object.Equals(Me._requiresFinanceSync, value) Then
                Me.ChangeTracker.RecordOriginalValue("RequiresFinanceSync", Me._requiresFinanceSync)
                Me._requiresFinanceSync = value
                OnPropertyChanged("RequiresFinanceSync")
            End If
        End Set
    End Property
    Private _requiresFinanceSync As Boolean

    ''' <summary>
    ''' A string the constructor initialises to a non-null value. Changes follow the same
    ''' record-then-notify sequence as the descriptions.
    ''' </summary>
    <DataMember()>
    Public Property ExternalSyncCode As String
        Get
            Return _externalSyncCode
        End Get
        Set(value As String)
            If Not System.Object.Equals(Me._externalSyncCode, value) Then
                ' The tracker receives the prior code before the assignment, which is the value it
                ' holds as the original if the edit is later rolled back or compared.
                Me.ChangeTracker.RecordOriginalValue("ExternalSyncCode", Me._externalSyncCode)
                Me._externalSyncCode = value
                OnPropertyChanged("ExternalSyncCode")
            End If
        End Set
    End Property
    Private _externalSyncCode As String

    ''' <summary>
    ''' Backs the record-card archive methods. SetArchive writes this property and GetArchive reads
    ''' it.
    ''' </summary>
    <DataMember()>
    Public Property Archive As Boolean
        Get
            Return _archive
        End Get
        Set(value As Boolean)
            If Not System.Object.Equals(Me._archive, value) Then
                ' Each real change to the flag is passed to the tracker with its old value first,
                ' like the other editable values.
                Me.ChangeTracker.RecordOriginalValue("Archive", Me._archive)
                Me._archive = value
                OnPropertyChanged("Archive")
            End If
        End Set
    End Property
    Private _archive As Boolean

    #End Region
    #Region "Navigation Properties"

    ''' <summary>
    ''' Collection of activities that reference this ledger code. The getter creates an empty
    ''' collection on first read and attaches its Fixup handler, so callers never see Nothing here.
    ''' </summary>
    <DataMember()>
    Public Property tblActivities As TrackableCollection(Of tblActivity)
        Get
            ' A collection is created lazily, so a new or deserialized entity that never had this
            ' member set still returns a usable, hooked collection.
            If _tblActivities Is Nothing Then
                _tblActivities = New TrackableCollection(Of tblActivity)
                AddHandler _tblActivities.CollectionChanged, AddressOf FixuptblActivities
            End If
            Return _tblActivities
        End Get
        Set
            ' Assigning the same instance does nothing, which avoids detaching and reattaching the
            ' handler for no change.
            If Not Object.ReferenceEquals(_tblActivities, value) Then
                ' A whole collection may be swapped only while tracking is off, for example during
                ' deserialization or before StartTracking. Swapping it later would bypass the
                ' per-item records kept by the tracker.
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                ' The handler is detached from the outgoing collection so that later edits to it
                ' no longer rewrite back-references to this ledger code.
                If _tblActivities IsNot Nothing Then
                    RemoveHandler _tblActivities.CollectionChanged, AddressOf FixuptblActivities
                End If
                ' Items already inside the assigned collection raise no CollectionChanged, so
                ' their back-references are not set by this assignment. Only later adds and
                ' removes go through the Fixup handler. Assigning Nothing is allowed, and the next
                ' read then creates a fresh empty collection.
                _tblActivities = value
                If _tblActivities IsNot Nothing Then
                    AddHandler _tblActivities.CollectionChanged, AddressOf FixuptblActivities
                End If
                ' Raised through the navigation path, which notifies binding without changing the
                ' tracker's state.
                OnNavigationPropertyChanged("tblActivities")
            End If
        End Set
    End Property
    Private _tblActivities As TrackableCollection(Of tblActivity)

    ''' <summary>
    ''' Coach routes linked to this ledger code. The getter is lazily created and hooked to
    ''' FixuptblCoachRoutes, and the setter is refused while tracking is on.
    ''' </summary>
    <DataMember()>
    Public Property tblCoachRoutes As TrackableCollection(Of tblCoachRoute)
        Get
            If _tblCoachRoutes Is Nothing Then
                _tblCoachRoutes = New TrackableCollection(Of tblCoachRoute)
                AddHandler _tblCoachRoutes.CollectionChanged, AddressOf FixuptblCoachRoutes
            End If
            Return _tblCoachRoutes
        End Get
        Set
            ' Only a different collection instance triggers the swap, so the handler is detached
            ' and attached once per real replacement.
            If Not Object.ReferenceEquals(_tblCoachRoutes, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblCoachRoutes IsNot Nothing Then
                    RemoveHandler _tblCoachRoutes.CollectionChanged, AddressOf FixuptblCoachRoutes
                End If
                _tblCoachRoutes = value
                If _tblCoachRoutes IsNot Nothing Then
                    AddHandler _tblCoachRoutes.CollectionChanged, AddressOf FixuptblCoachRoutes
                End If
                OnNavigationPropertyChanged("tblCoachRoutes")
            End If
        End Set
    End Property
    Private _tblCoachRoutes As TrackableCollection(Of tblCoachRoute)

    ''' <summary>
    ''' Credit lines linked to this ledger code. Adding one sets its tblLedgerCode through
    ''' FixuptblDLCreditLines.
    ''' </summary>
    <DataMember()>
    Public Property tblDLCreditLines As TrackableCollection(Of tblDLCreditLine)
        Get
            If _tblDLCreditLines Is Nothing Then
                _tblDLCreditLines = New TrackableCollection(Of tblDLCreditLine)
                AddHandler _tblDLCreditLines.CollectionChanged, AddressOf FixuptblDLCreditLines
            End If
            Return _tblDLCreditLines
        End Get
        Set
            If Not Object.ReferenceEquals(_tblDLCreditLines, value) Then
                ' Replacing this collection while tracked throws before any handler is moved, so
                ' the old collection stays attached.
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblDLCreditLines IsNot Nothing Then
                    RemoveHandler _tblDLCreditLines.CollectionChanged, AddressOf FixuptblDLCreditLines
                End If
                _tblDLCreditLines = value
                If _tblDLCreditLines IsNot Nothing Then
                    AddHandler _tblDLCreditLines.CollectionChanged, AddressOf FixuptblDLCreditLines
                End If
                OnNavigationPropertyChanged("tblDLCreditLines")
            End If
        End Set
    End Property
    Private _tblDLCreditLines As TrackableCollection(Of tblDLCreditLine)

    ''' <summary>
    ''' Credit line submissions that point at this ledger code. They follow the same lazy-create and
    ''' guarded-replace pattern as the other collections.
    ''' </summary>
    <DataMember()>
    Public Property tblDLCreditLineSubmissions As TrackableCollection(Of tblDLCreditLineSubmission)
        Get
            If _tblDLCreditLineSubmissions Is Nothing Then
                _tblDLCreditLineSubmissions = New TrackableCollection(Of tblDLCreditLineSubmission)
                AddHandler _tblDLCreditLineSubmissions.CollectionChanged, AddressOf FixuptblDLCreditLineSubmissions
            End If
            Return _tblDLCreditLineSubmissions
        End Get
        Set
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
                OnNavigationPropertyChanged("tblDLCreditLineSubmissions")
            End If
        End Set
    End Property
    Private _tblDLCreditLineSubmissions As TrackableCollection(Of tblDLCreditLineSubmission)

    ''' <summary>
    ''' Internal billing lines posted against this ledger code, kept in step with each line's
    ''' tblLedgerCode by FixuptblInternalBillingLines.
    ''' </summary>
    <DataMember()>
    Public Property tblInternalBillingLines As TrackableCollection(Of tblInternalBillingLine)
        Get
            If _tblInternalBillingLines Is Nothing Then
                _tblInternalBillingLines = New TrackableCollection(Of tblInternalBillingLine)
                AddHandler _tblInternalBillingLines.CollectionChanged, AddressOf FixuptblInternalBillingLines
            End If
            Return _tblInternalBillingLines
        End Get
        Set
            If Not Object.ReferenceEquals(_tblInternalBillingLines, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                ' Detaching first means the outgoing collection is no longer observed after the
                ' swap.
                If _tblInternalBillingLines IsNot Nothing Then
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
    Private _tblInternalBillingLines As TrackableCollection(Of tblInternalBillingLine)

    ''' <summary>
    ''' Journal lines referencing this ledger code. Adding one through AddEntityToCollection lands
    ''' here and runs FixuptblJournalLines.
    ''' </summary>
    <DataMember()>
    Public Property tblJournalLines As TrackableCollection(Of tblJournalLine)
        Get
            If _tblJournalLines Is Nothing Then
                _tblJournalLines = New TrackableCollection(Of tblJournalLine)
                AddHandler _tblJournalLines.CollectionChanged, AddressOf FixuptblJournalLines
            End If
            Return _tblJournalLines
        End Get
        Set
            If Not Object.ReferenceEquals(_tblJournalLines, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblJournalLines IsNot Nothing Then
                    RemoveHandler _tblJournalLines.CollectionChanged, AddressOf FixuptblJournalLines
                End If
                _tblJournalLines = value
                If _tblJournalLines IsNot Nothing Then
                    AddHandler _tblJournalLines.CollectionChanged, AddressOf FixuptblJournalLines
                End If
                OnNavigationPropertyChanged("tblJournalLines")
            End If
        End Set
    End Property
    Private _tblJournalLines As TrackableCollection(Of tblJournalLine)

    ''' <summary>
    ''' Payslip sub-lines that reference this ledger code. They are created empty on first read.
    ''' </summary>
    <DataMember()>
    Public Property tblPayslipSubLines As TrackableCollection(Of tblPayslipSubLine)
        Get
            If _tblPayslipSubLines Is Nothing Then
                _tblPayslipSubLines = New TrackableCollection(Of tblPayslipSubLine)
                AddHandler _tblPayslipSubLines.CollectionChanged, AddressOf FixuptblPayslipSubLines
            End If
            Return _tblPayslipSubLines
        End Get
        Set
            If Not Object.ReferenceEquals(_tblPayslipSubLines, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblPayslipSubLines IsNot Nothing Then
                    RemoveHandler _tblPayslipSubLines.CollectionChanged, AddressOf FixuptblPayslipSubLines
                End If
                _tblPayslipSubLines = value
                If _tblPayslipSubLines IsNot Nothing Then
                    AddHandler _tblPayslipSubLines.CollectionChanged, AddressOf FixuptblPayslipSubLines
                End If
                OnNavigationPropertyChanged("tblPayslipSubLines")
            End If
        End Set
    End Property
    Private _tblPayslipSubLines As TrackableCollection(Of tblPayslipSubLine)

    ''' <summary>
    ''' Products mapped to this ledger code. Each item's tblLedgerCode is maintained by
    ''' FixuptblProducts.
    ''' </summary>
    <DataMember()>
    Public Property tblProducts As TrackableCollection(Of tblProduct)
        Get
            If _tblProducts Is Nothing Then
                _tblProducts = New TrackableCollection(Of tblProduct)
                AddHandler _tblProducts.CollectionChanged, AddressOf FixuptblProducts
            End If
            Return _tblProducts
        End Get
        Set
            If Not Object.ReferenceEquals(_tblProducts, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblProducts IsNot Nothing Then
                    RemoveHandler _tblProducts.CollectionChanged, AddressOf FixuptblProducts
                End If
                _tblProducts = value
                If _tblProducts IsNot Nothing Then
                    AddHandler _tblProducts.CollectionChanged, AddressOf FixuptblProducts
                End If
                OnNavigationPropertyChanged("tblProducts")
            End If
        End Set
    End Property
    Private _tblProducts As TrackableCollection(Of tblProduct)

    ''' <summary>
    ''' Pupil tuition credits tied to this ledger code. The collection can be swapped only while
    ''' tracking is disabled.
    ''' </summary>
    <DataMember()>
    Public Property tblPupilTuitionCredits As TrackableCollection(Of tblPupilTuitionCredit)
        Get
            If _tblPupilTuitionCredits Is Nothing Then
                _tblPupilTuitionCredits = New TrackableCollection(Of tblPupilTuitionCredit)
                AddHandler _tblPupilTuitionCredits.CollectionChanged, AddressOf FixuptblPupilTuitionCredits
            End If
            Return _tblPupilTuitionCredits
        End Get
        Set
            If Not Object.ReferenceEquals(_tblPupilTuitionCredits, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblPupilTuitionCredits IsNot Nothing Then
                    RemoveHandler _tblPupilTuitionCredits.CollectionChanged, AddressOf FixuptblPupilTuitionCredits
                End If
                _tblPupilTuitionCredits = value
                If _tblPupilTuitionCredits IsNot Nothing Then
                    AddHandler _tblPupilTuitionCredits.CollectionChanged, AddressOf FixuptblPupilTuitionCredits
                End If
                OnNavigationPropertyChanged("tblPupilTuitionCredits")
            End If
        End Set
    End Property
    Private _tblPupilTuitionCredits As TrackableCollection(Of tblPupilTuitionCredit)

    ''' <summary>
    ''' Resource groups assigned to this ledger code, kept consistent by FixuptblResourceGroups.
    ''' </summary>
    <DataMember()>
    Public Property tblResourceGroups As TrackableCollection(Of tblResourceGroup)
        Get
            If _tblResourceGroups Is Nothing Then
                _tblResourceGroups = New TrackableCollection(Of tblResourceGroup)
                AddHandler _tblResourceGroups.CollectionChanged, AddressOf FixuptblResourceGroups
            End If
            Return _tblResourceGroups
        End Get
        Set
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
                OnNavigationPropertyChanged("tblResourceGroups")
            End If
        End Set
    End Property
    Private _tblResourceGroups As TrackableCollection(Of tblResourceGroup)

    ''' <summary>
    ''' School billings charged to this ledger code. They follow the same lazy, handler-hooked
    ''' pattern.
    ''' </summary>
    <DataMember()>
    Public Property tblSchoolBillings As TrackableCollection(Of tblSchoolBilling)
        Get
            If _tblSchoolBillings Is Nothing Then
                _tblSchoolBillings = New TrackableCollection(Of tblSchoolBilling)
                AddHandler _tblSchoolBillings.CollectionChanged, AddressOf FixuptblSchoolBillings
            End If
            Return _tblSchoolBillings
        End Get
        Set
            If Not Object.ReferenceEquals(_tblSchoolBillings, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblSchoolBillings IsNot Nothing Then
                    RemoveHandler _tblSchoolBillings.CollectionChanged, AddressOf FixuptblSchoolBillings
                End If
                _tblSchoolBillings = value
                If _tblSchoolBillings IsNot Nothing Then
                    AddHandler _tblSchoolBillings.CollectionChanged, AddressOf FixuptblSchoolBillings
                End If
                OnNavigationPropertyChanged("tblSchoolBillings")
            End If
        End Set
    End Property
    Private _tblSchoolBillings As TrackableCollection(Of tblSchoolBilling)

    ''' <summary>
    ''' Subscriptions linked to this ledger code. Adds and removes are recorded under the name
    ''' tblSubscriptions when tracking is on.
    ''' </summary>
    <DataMember()>
    Public Property tblSubscriptions As TrackableCollection(Of tblSubscription)
        Get
            If _tblSubscriptions Is Nothing Then
                _tblSubscriptions = New TrackableCollection(Of tblSubscription)
                AddHandler _tblSubscriptions.CollectionChanged, AddressOf FixuptblSubscriptions
            End If
            Return _tblSubscriptions
        End Get
        Set
            If Not Object.ReferenceEquals(_tblSubscriptions, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblSubscriptions IsNot Nothing Then
                    RemoveHandler _tblSubscriptions.CollectionChanged, AddressOf FixuptblSubscriptions
                End If
                _tblSubscriptions = value
                If _tblSubscriptions IsNot Nothing Then
                    AddHandler _tblSubscriptions.CollectionChanged, AddressOf FixuptblSubscriptions
                End If
                OnNavigationPropertyChanged("tblSubscriptions")
            End If
        End Set
    End Property
    Private _tblSubscriptions As TrackableCollection(Of tblSubscription)

    ''' <summary>
    ''' Subscription applications referencing this ledger code, kept in step with each item's
    ''' back-reference.
    ''' </summary>
    <DataMember()>
    Public Property tblSubscriptionApplications As TrackableCollection(Of tblSubscriptionApplication)
        Get
            If _tblSubscriptionApplications Is Nothing Then
                _tblSubscriptionApplications = New TrackableCollection(Of tblSubscriptionApplication)
                AddHandler _tblSubscriptionApplications.CollectionChanged, AddressOf FixuptblSubscriptionApplications
            End If
            Return _tblSubscriptionApplications
        End Get
        Set
            If Not Object.ReferenceEquals(_tblSubscriptionApplications, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblSubscriptionApplications IsNot Nothing Then
                    RemoveHandler _tblSubscriptionApplications.CollectionChanged, AddressOf FixuptblSubscriptionApplications
                End If
                _tblSubscriptionApplications = value
                If _tblSubscriptionApplications IsNot Nothing Then
                    AddHandler _tblSubscriptionApplications.CollectionChanged, AddressOf FixuptblSubscriptionApplications
                End If
                OnNavigationPropertyChanged("tblSubscriptionApplications")
            End If
        End Set
    End Property
    Private _tblSubscriptionApplications As TrackableCollection(Of tblSubscriptionApplication)

    ''' <summary>
    ''' Teacher payments coded to this ledger code. The Fixup handler sets or clears tblLedgerCode
    ''' on each item.
    ''' </summary>
    <DataMember()>
    Public Property tblTeacherPayments As TrackableCollection(Of tblTeacherPayment)
        Get
            If _tblTeacherPayments Is Nothing Then
                _tblTeacherPayments = New TrackableCollection(Of tblTeacherPayment)
                AddHandler _tblTeacherPayments.CollectionChanged, AddressOf FixuptblTeacherPayments
            End If
            Return _tblTeacherPayments
        End Get
        Set
            If Not Object.ReferenceEquals(_tblTeacherPayments, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblTeacherPayments IsNot Nothing Then
                    RemoveHandler _tblTeacherPayments.CollectionChanged, AddressOf FixuptblTeacherPayments
                End If
                _tblTeacherPayments = value
                If _tblTeacherPayments IsNot Nothing Then
                    AddHandler _tblTeacherPayments.CollectionChanged, AddressOf FixuptblTeacherPayments
                End If
                OnNavigationPropertyChanged("tblTeacherPayments")
            End If
        End Set
    End Property
    Private _tblTeacherPayments As TrackableCollection(Of tblTeacherPayment)

    ''' <summary>
    ''' Activity rates that use this ledger code, created empty on first read.
    ''' </summary>
    <DataMember()>
    Public Property tblActivityRates As TrackableCollection(Of tblActivityRate)
        Get
            If _tblActivityRates Is Nothing Then
                _tblActivityRates = New TrackableCollection(Of tblActivityRate)
                AddHandler _tblActivityRates.CollectionChanged, AddressOf FixuptblActivityRates
            End If
            Return _tblActivityRates
        End Get
        Set
            If Not Object.ReferenceEquals(_tblActivityRates, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblActivityRates IsNot Nothing Then
                    RemoveHandler _tblActivityRates.CollectionChanged, AddressOf FixuptblActivityRates
                End If
                _tblActivityRates = value
                If _tblActivityRates IsNot Nothing Then
                    AddHandler _tblActivityRates.CollectionChanged, AddressOf FixuptblActivityRates
                End If
                OnNavigationPropertyChanged("tblActivityRates")
            End If
        End Set
    End Property
    Private _tblActivityRates As TrackableCollection(Of tblActivityRate)

    ''' <summary>
    ''' Events referencing this ledger code. They are emptied along with the other collections when
    ''' the entity moves to Deleted.
    ''' </summary>
    <DataMember()>
    Public Property tblEvents As TrackableCollection(Of tblEvent)
        Get
            If _tblEvents Is Nothing Then
                _tblEvents = New TrackableCollection(Of tblEvent)
                AddHandler _tblEvents.CollectionChanged, AddressOf FixuptblEvents
            End If
            Return _tblEvents
        End Get
        Set
            If Not Object.ReferenceEquals(_tblEvents, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblEvents IsNot Nothing Then
                    RemoveHandler _tblEvents.CollectionChanged, AddressOf FixuptblEvents
                End If
                _tblEvents = value
                If _tblEvents IsNot Nothing Then
                    AddHandler _tblEvents.CollectionChanged, AddressOf FixuptblEvents
                End If
                OnNavigationPropertyChanged("tblEvents")
            End If
        End Set
    End Property
    Private _tblEvents As TrackableCollection(Of tblEvent)

    ''' <summary>
    ''' Groups referencing this ledger code, synchronised through FixuptblGroups.
    ''' </summary>
    <DataMember()>
    Public Property tblGroups As TrackableCollection(Of tblGroup)
        Get
            If _tblGroups Is Nothing Then
                _tblGroups = New TrackableCollection(Of tblGroup)
                AddHandler _tblGroups.CollectionChanged, AddressOf FixuptblGroups
            End If
            Return _tblGroups
        End Get
        Set
            If Not Object.ReferenceEquals(_tblGroups, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblGroups IsNot Nothing Then
                    RemoveHandler _tblGroups.CollectionChanged, AddressOf FixuptblGroups
                End If
                _tblGroups = value
                If _tblGroups IsNot Nothing Then
                    AddHandler _tblGroups.CollectionChanged, AddressOf FixuptblGroups
                End If
                OnNavigationPropertyChanged("tblGroups")
            End If
        End Set
    End Property
    Private _tblGroups As TrackableCollection(Of tblGroup)

    ''' <summary>
    ''' First of two collections that both hold tblParameterFinance. Membership here is tied to the
    ''' child's tblLedgerCodeByDefaultLedgerCodeForHires reference, not to tblLedgerCode.
    ''' AddEntityToCollection places parameter records in this collection.
    ''' </summary>
    <DataMember()>
    Public Property tblParameterFinanceByDefaultLedgerCodeForHires As TrackableCollection(Of tblParameterFinance)
        Get
            If _tblParameterFinanceByDefaultLedgerCodeForHires Is Nothing Then
                _tblParameterFinanceByDefaultLedgerCodeForHires = New TrackableCollection(Of tblParameterFinance)
                AddHandler _tblParameterFinanceByDefaultLedgerCodeForHires.CollectionChanged, AddressOf FixuptblParameterFinanceByDefaultLedgerCodeForHires
            End If
            Return _tblParameterFinanceByDefaultLedgerCodeForHires
        End Get
        Set
            If Not Object.ReferenceEquals(_tblParameterFinanceByDefaultLedgerCodeForHires, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblParameterFinanceByDefaultLedgerCodeForHires IsNot Nothing Then
                    RemoveHandler _tblParameterFinanceByDefaultLedgerCodeForHires.CollectionChanged, AddressOf FixuptblParameterFinanceByDefaultLedgerCodeForHires
                End If
                _tblParameterFinanceByDefaultLedgerCodeForHires = value
                If _tblParameterFinanceByDefaultLedgerCodeForHires IsNot Nothing Then
                    AddHandler _tblParameterFinanceByDefaultLedgerCodeForHires.CollectionChanged, AddressOf FixuptblParameterFinanceByDefaultLedgerCodeForHires
                End If
                OnNavigationPropertyChanged("tblParameterFinanceByDefaultLedgerCodeForHires")
            End If
        End Set
    End Property
    Private _tblParameterFinanceByDefaultLedgerCodeForHires As TrackableCollection(Of tblParameterFinance)

    ''' <summary>
    ''' Second tblParameterFinance collection, tied to the child's tblLedgerCodeByDDLedgerCodeID
    ''' reference. One parameter record can therefore point at this ledger code through either
    ''' relationship independently.
    ''' </summary>
    <DataMember()>
    Public Property tblParameterFinanceByDDLedgerCodeID As TrackableCollection(Of tblParameterFinance)
        Get
            If _tblParameterFinanceByDDLedgerCodeID Is Nothing Then
                _tblParameterFinanceByDDLedgerCodeID = New TrackableCollection(Of tblParameterFinance)
                AddHandler _tblParameterFinanceByDDLedgerCodeID.CollectionChanged, AddressOf FixuptblParameterFinanceByDDLedgerCodeID
            End If
            Return _tblParameterFinanceByDDLedgerCodeID
        End Get
        Set
            If Not Object.ReferenceEquals(_tblParameterFinanceByDDLedgerCodeID, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblParameterFinanceByDDLedgerCodeID IsNot Nothing Then
                    RemoveHandler _tblParameterFinanceByDDLedgerCodeID.CollectionChanged, AddressOf FixuptblParameterFinanceByDDLedgerCodeID
                End If
                _tblParameterFinanceByDDLedgerCodeID = value
                If _tblParameterFinanceByDDLedgerCodeID IsNot Nothing Then
                    AddHandler _tblParameterFinanceByDDLedgerCodeID.CollectionChanged, AddressOf FixuptblParameterFinanceByDDLedgerCodeID
                End If
                ' The raised name is the collection's own name, so binding can tell the two
                ' parameter collections apart.
                OnNavigationPropertyChanged("tblParameterFinanceByDDLedgerCodeID")
            End If
        End Set
    End Property
    Private _tblParameterFinanceByDDLedgerCodeID As TrackableCollection(Of tblParameterFinance)

    ''' <summary>
    ''' Debtor billing adjustments coded to this ledger code, maintained by
    ''' FixuptblDebtorBillingAdjustments.
    ''' </summary>
    <DataMember()>
    Public Property tblDebtorBillingAdjustments As TrackableCollection(Of tblDebtorBillingAdjustment)
        Get
            If _tblDebtorBillingAdjustments Is Nothing Then
                _tblDebtorBillingAdjustments = New TrackableCollection(Of tblDebtorBillingAdjustment)
                AddHandler _tblDebtorBillingAdjustments.CollectionChanged, AddressOf FixuptblDebtorBillingAdjustments
            End If
            Return _tblDebtorBillingAdjustments
        End Get
        Set
            If Not Object.ReferenceEquals(_tblDebtorBillingAdjustments, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblDebtorBillingAdjustments IsNot Nothing Then
                    RemoveHandler _tblDebtorBillingAdjustments.CollectionChanged, AddressOf FixuptblDebtorBillingAdjustments
                End If
                _tblDebtorBillingAdjustments = value
                If _tblDebtorBillingAdjustments IsNot Nothing Then
                    AddHandler _tblDebtorBillingAdjustments.CollectionChanged, AddressOf FixuptblDebtorBillingAdjustments
                End If
                OnNavigationPropertyChanged("tblDebtorBillingAdjustments")
            End If
        End Set
    End Property
    Private _tblDebtorBillingAdjustments As TrackableCollection(Of tblDebtorBillingAdjustment)

    ''' <summary>
    ''' Invoice lines referencing this ledger code. They are created empty on first read and swapped
    ''' only while untracked.
    ''' </summary>
    <DataMember()>
    Public Property tblDLInvoiceLines As TrackableCollection(Of tblDLInvoiceLine)
        Get
            If _tblDLInvoiceLines Is Nothing Then
                _tblDLInvoiceLines = New TrackableCollection(Of tblDLInvoiceLine)
                AddHandler _tblDLInvoiceLines.CollectionChanged, AddressOf FixuptblDLInvoiceLines
            End If
            Return _tblDLInvoiceLines
        End Get
        Set
            If Not Object.ReferenceEquals(_tblDLInvoiceLines, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblDLInvoiceLines IsNot Nothing Then
                    RemoveHandler _tblDLInvoiceLines.CollectionChanged, AddressOf FixuptblDLInvoiceLines
                End If
                _tblDLInvoiceLines = value
                If _tblDLInvoiceLines IsNot Nothing Then
                    AddHandler _tblDLInvoiceLines.CollectionChanged, AddressOf FixuptblDLInvoiceLines
                End If
                OnNavigationPropertyChanged("tblDLInvoiceLines")
            End If
        End Set
    End Property
    Private _tblDLInvoiceLines As TrackableCollection(Of tblDLInvoiceLine)

    ''' <summary>
    ''' Teacher pay claims charged to this ledger code. This is the last collection emptied by
    ''' ClearNavigationProperties.
    ''' </summary>
    <DataMember()>
    Public Property tblTeacherPayClaims As TrackableCollection(Of tblTeacherPayClaim)
        Get
            If _tblTeacherPayClaims Is Nothing Then
                _tblTeacherPayClaims = New TrackableCollection(Of tblTeacherPayClaim)
                AddHandler _tblTeacherPayClaims.CollectionChanged, AddressOf FixuptblTeacherPayClaims
            End If
            Return _tblTeacherPayClaims
        End Get
        Set
            If Not Object.ReferenceEquals(_tblTeacherPayClaims, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblTeacherPayClaims IsNot Nothing Then
                    RemoveHandler _tblTeacherPayClaims.CollectionChanged, AddressOf FixuptblTeacherPayClaims
                End If
                _tblTeacherPayClaims = value
                If _tblTeacherPayClaims IsNot Nothing Then
                    AddHandler _tblTeacherPayClaims.CollectionChanged, AddressOf FixuptblTeacherPayClaims
                End If
                OnNavigationPropertyChanged("tblTeacherPayClaims")
            End If
        End Set
    End Property
    Private _tblTeacherPayClaims As TrackableCollection(Of tblTeacherPayClaim)

    #End Region
    #Region "ChangeTracking"

    ''' <summary>
    ''' Every primitive setter calls this after assigning. A record in Unchanged or Modified becomes
    ''' Modified. Added stays Added, so it is still inserted rather than updated, and Deleted stays
    ''' Deleted, so an edit cannot revive a removed record.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(propertyName As String)
        If (ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted) Then
            ChangeTracker.State = ObjectState.Modified
        End If
        ' The event is raised after the state change, so a listener that reads ChangeTracker.State
        ' inside the handler already sees Modified.
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Collection replacement notifies binding but leaves the state alone. Changes to related
    ''' records are tracked per item in the Fixup handlers, not by marking this record Modified.
    ''' </summary>
    Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' The event is declared Private, so listeners subscribe through the INotifyPropertyChanged
    ''' interface rather than through the class directly.
    ''' </summary>
    Private Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged


    ''' <summary>
    ''' The tracker is created on first access, so any setter, Fixup handler or
    ''' ClearNavigationProperties call creates one if none exists. The getter and setter both keep
    ''' HandleObjectStateChanging attached to whichever tracker is current.
    ''' </summary>
    <DataMember()>
    Public Property ChangeTracker As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            ' Attaching the state-change handler at creation is what ties the Deleted transition
            ' to emptying the navigation collections.
            If _changeTracker Is Nothing Then
                _changeTracker = New ObjectChangeTracker()
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
        End Get
        Set
            ' Unhooking the previous tracker stops its state changes from clearing this entity's
            ' collections after it has been replaced.
            If _changeTracker IsNot Nothing Then
                RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            ' Assigning Nothing is allowed. The next read of the property then creates and hooks a
            ' fresh tracker.
            _changeTracker = Value
            If _changeTracker IsNot Nothing Then
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
        End Set
    End Property
    ''' <summary>
    ''' The field is excluded from field-based binary serialization. DataContractSerializer still
    ''' carries the tracker, because it reads the ChangeTracker property, which is a DataMember.
    ''' </summary>
    <NonSerialized()>
    Private _changeTracker As ObjectChangeTracker

    ''' <summary>
    ''' Runs before the tracker completes a state change. Only the move to Deleted matters here, and
    ''' it detaches every related record from this ledger code.
    ''' </summary>
    Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
        If e.NewState = ObjectState.Deleted Then
            ClearNavigationProperties()
        End If
    End Sub

    ''' <summary>
    ''' True only between OnDeserializingMethod and OnDeserializedMethod. Every Fixup handler checks
    ''' it and returns at once, so collections filled by the serializer do not rewrite
    ''' back-references or log additions that the stream already describes.
    ''' </summary>
    Protected Property IsDeserializing As Boolean
        Get
            Return _isDeserializing
        End Get
        Private Set(value As Boolean)
            _isDeserializing = value
        End Set
    End Property
    Private _isDeserializing As Boolean

    ''' <summary>
    ''' Raised by the serializer before any member is read, so the flag is already True when the
    ''' collections are populated.
    ''' </summary>
    <System.Runtime.Serialization.OnDeserializing()>
    Public Sub OnDeserializingMethod(context As System.Runtime.Serialization.StreamingContext)
        IsDeserializing = True
    End Sub

    ''' <summary>
    ''' Runs after all members have been read. The flag is lowered first so that later collection
    ''' edits run their Fixup handlers again.
    ''' </summary>
    <System.Runtime.Serialization.OnDeserialized()>
    Public Sub OnDeserializedMethod(context As System.Runtime.Serialization.StreamingContext)
        IsDeserializing = False
        ' Tracking is switched on unconditionally, so every deserialized copy, including each
        ' Clone result, starts tracking whatever the stored tracker said about this flag.
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    ''' <summary>
    ''' Each collection is read through its getter, so a collection never created is created empty
    ''' and cleared instead of causing a null failure. Any removal events the clears raise reach the
    ''' Fixup handlers, which detach the children and record the removals. The two parameter
    ''' collections are cleared separately, one for each relationship.
    ''' </summary>
    Protected Overridable Sub ClearNavigationProperties()
        Me.tblActivities.Clear()
        Me.tblCoachRoutes.Clear()
        Me.tblDLCreditLines.Clear()
        Me.tblDLCreditLineSubmissions.Clear()
        Me.tblInternalBillingLines.Clear()
        Me.tblJournalLines.Clear()
        Me.tblPayslipSubLines.Clear()
        Me.tblProducts.Clear()
        Me.tblPupilTuitionCredits.Clear()
        Me.tblResourceGroups.Clear()
        Me.tblSchoolBillings.Clear()
        Me.tblSubscriptions.Clear()
        Me.tblSubscriptionApplications.Clear()
        Me.tblTeacherPayments.Clear()
        Me.tblActivityRates.Clear()
        Me.tblEvents.Clear()
        Me.tblGroups.Clear()
        Me.tblParameterFinanceByDefaultLedgerCodeForHires.Clear()
        Me.tblParameterFinanceByDDLedgerCodeID.Clear()
        Me.tblDebtorBillingAdjustments.Clear()
        Me.tblDLInvoiceLines.Clear()
        Me.tblTeacherPayClaims.Clear()
    End Sub

    #End Region

    ''' <summary>
    ''' Keeps each activity's tblLedgerCode in step with its membership in tblActivities. New items
    ''' are pointed at this ledger code and, while tracking, logged as additions. Removed items are
    ''' detached only if they still point here, and their removal is logged. A Replace event carries
    ''' both lists, so the added items are processed before the removed ones.
    ''' </summary>
    Private Sub FixuptblActivities(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        ' During deserialization the stream already holds both sides of each relationship, so the
        ' handler does nothing until OnDeserializedMethod lowers the flag.
        If IsDeserializing Then
            Return
        End If

        ' Only add, replace and similar events carry NewItems, so a pure removal skips this block.
        If e.NewItems IsNot Nothing Then
            For Each item As tblActivity In e.NewItems

                ' The back-reference is set for every added item, whether or not tracking is on,
                ' so the object graph stays consistent even for untracked entities.
                item.tblLedgerCode = Me
                ' Recording depends on this ledger code's tracker. If it is off, the item is
                ' linked but neither it nor the addition is tracked.
                If ChangeTracker.ChangeTrackingEnabled Then
                    ' A child added to a tracked parent starts tracking too if it was not already,
                    ' so later edits to the child are recorded as well.
                    If (Not item.ChangeTracker.ChangeTrackingEnabled) Then
                        item.StartTracking()
                    End If

                    ' The addition is logged under the collection's name, the same string that is
                    ' raised for this property.
                    ChangeTracker.RecordAdditionToCollectionProperties("tblActivities", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblActivity In e.OldItems
                ' The check protects an item that has already been moved. For example, if an
                ' activity is added to ledger code B while still listed under A, its
                ' back-reference becomes B, and removing it from A then sees B and leaves that
                ' reference alone.
                If ReferenceEquals(item.tblLedgerCode, Me) Then item.tblLedgerCode = Nothing
                If ChangeTracker.ChangeTrackingEnabled Then
                    ' The removal is logged even when the back-reference was left in place,
                    ' because the item did leave this collection.
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblActivities", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same synchronisation for coach routes: it sets tblLedgerCode on items added to
    ''' tblCoachRoutes and clears it on removal only when it still points here.
    ''' </summary>
    Private Sub FixuptblCoachRoutes(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblCoachRoute In e.NewItems

                ' Linking happens before any tracking step, so the coach route points here even if
                ' this entity is untracked.
                item.tblLedgerCode = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If (Not item.ChangeTracker.ChangeTrackingEnabled) Then
                        item.StartTracking()
                    End If

                    ChangeTracker.RecordAdditionToCollectionProperties("tblCoachRoutes", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblCoachRoute In e.OldItems
                ' A route already reassigned to another ledger code keeps that code, and only the
                ' removal from this list is recorded.
                If ReferenceEquals(item.tblLedgerCode, Me) Then item.tblLedgerCode = Nothing
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblCoachRoutes", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Handles credit line membership changes, linking, starting tracking and logging under the
    ''' name tblDLCreditLines.
    ''' </summary>
    Private Sub FixuptblDLCreditLines(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblDLCreditLine In e.NewItems

                item.tblLedgerCode = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    ' A credit line that is not yet tracking starts tracking here, so its later
                    ' edits are captured alongside this parent.
                    If (Not item.ChangeTracker.ChangeTrackingEnabled) Then
                        item.StartTracking()
                    End If

                    ChangeTracker.RecordAdditionToCollectionProperties("tblDLCreditLines", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblDLCreditLine In e.OldItems
                If ReferenceEquals(item.tblLedgerCode, Me) Then item.tblLedgerCode = Nothing
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblDLCreditLines", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Synchronises credit line submissions with this ledger code whenever
    ''' tblDLCreditLineSubmissions changes outside deserialization.
    ''' </summary>
    Private Sub FixuptblDLCreditLineSubmissions(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblDLCreditLineSubmission In e.NewItems

                item.tblLedgerCode = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If (Not item.ChangeTracker.ChangeTrackingEnabled) Then
                        item.StartTracking()
                    End If

                    ChangeTracker.RecordAdditionToCollectionProperties("tblDLCreditLineSubmissions", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblDLCreditLineSubmission In e.OldItems
                ' The back-reference is cleared only when it still names this ledger code, leaving
                ' any newer assignment untouched.
                If ReferenceEquals(item.tblLedgerCode, Me) Then item.tblLedgerCode = Nothing
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblDLCreditLineSubmissions", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Keeps internal billing lines pointing at this ledger code while they are in
    ''' tblInternalBillingLines.
    ''' </summary>
    Private Sub FixuptblInternalBillingLines(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblInternalBillingLine In e.NewItems

                item.tblLedgerCode = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If (Not item.ChangeTracker.ChangeTrackingEnabled) Then
                        item.StartTracking()
                    End If

                    ' The addition is recorded only while this entity's tracking is enabled, under
                    ' the collection's name.
                    ChangeTracker.RecordAdditionToCollectionProperties("tblInternalBillingLines", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblInternalBillingLine In e.OldItems
                If ReferenceEquals(item.tblLedgerCode, Me) Then item.tblLedgerCode = Nothing
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblInternalBillingLines", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Keeps journal lines linked. AddEntityToCollection with a tblJournalLine ends here through
    ''' the CollectionChanged event.
    ''' </summary>
    Private Sub FixuptblJournalLines(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblJournalLine In e.NewItems

                item.tblLedgerCode = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If (Not item.ChangeTracker.ChangeTrackingEnabled) Then
                        item.StartTracking()
                    End If

                    ChangeTracker.RecordAdditionToCollectionProperties("tblJournalLines", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblJournalLine In e.OldItems
                ' A journal line that was removed but already belongs to a different ledger code
                ' is not detached from it.
                If ReferenceEquals(item.tblLedgerCode, Me) Then item.tblLedgerCode = Nothing
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblJournalLines", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Synchronises payslip sub-lines with this ledger code when tblPayslipSubLines changes.
    ''' </summary>
    Private Sub FixuptblPayslipSubLines(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblPayslipSubLine In e.NewItems

                item.tblLedgerCode = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    ' Tracking is started on the sub-line only when the parent is tracking and the
                    ' sub-line is not yet tracking.
                    If (Not item.ChangeTracker.ChangeTrackingEnabled) Then
                        item.StartTracking()
                    End If

                    ChangeTracker.RecordAdditionToCollectionProperties("tblPayslipSubLines", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblPayslipSubLine In e.OldItems
                If ReferenceEquals(item.tblLedgerCode, Me) Then item.tblLedgerCode = Nothing
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblPayslipSubLines", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Keeps each product's tblLedgerCode consistent with its membership in tblProducts.
    ''' </summary>
    Private Sub FixuptblProducts(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblProduct In e.NewItems

                item.tblLedgerCode = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If (Not item.ChangeTracker.ChangeTrackingEnabled) Then
                        item.StartTracking()
                    End If

                    ChangeTracker.RecordAdditionToCollectionProperties("tblProducts", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblProduct In e.OldItems
                ' A product moved to another ledger code keeps that new link. Only the removal
                ' from this list is logged.
                If ReferenceEquals(item.tblLedgerCode, Me) Then item.tblLedgerCode = Nothing
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblProducts", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Handles pupil tuition credits, linking new ones to this ledger code and detaching removed
    ''' ones.
    ''' </summary>
    Private Sub FixuptblPupilTuitionCredits(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblPupilTuitionCredit In e.NewItems

                item.tblLedgerCode = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If (Not item.ChangeTracker.ChangeTrackingEnabled) Then
                        item.StartTracking()
                    End If

                    ' The addition is logged under the name tblPupilTuitionCredits, so the tracker
                    ' can tell this list from the others.
                    ChangeTracker.RecordAdditionToCollectionProperties("tblPupilTuitionCredits", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblPupilTuitionCredit In e.OldItems
                If ReferenceEquals(item.tblLedgerCode, Me) Then item.tblLedgerCode = Nothing
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblPupilTuitionCredits", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Synchronises resource groups with this ledger code on every change to tblResourceGroups
    ''' outside deserialization.
    ''' </summary>
    Private Sub FixuptblResourceGroups(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblResourceGroup In e.NewItems

                item.tblLedgerCode = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If (Not item.ChangeTracker.ChangeTrackingEnabled) Then
                        item.StartTracking()
                    End If

                    ChangeTracker.RecordAdditionToCollectionProperties("tblResourceGroups", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblResourceGroup In e.OldItems
                ' The back-reference is cleared only if it still names this ledger code.
                If ReferenceEquals(item.tblLedgerCode, Me) Then item.tblLedgerCode = Nothing
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblResourceGroups", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Keeps school billings linked to this ledger code while they are listed in tblSchoolBillings.
    ''' </summary>
    Private Sub FixuptblSchoolBillings(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblSchoolBilling In e.NewItems

                item.tblLedgerCode = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    ' A billing that is not yet tracking starts tracking when it joins a tracked
                    ' ledger code.
                    If (Not item.ChangeTracker.ChangeTrackingEnabled) Then
                        item.StartTracking()
                    End If

                    ChangeTracker.RecordAdditionToCollectionProperties("tblSchoolBillings", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblSchoolBilling In e.OldItems
                If ReferenceEquals(item.tblLedgerCode, Me) Then item.tblLedgerCode = Nothing
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblSchoolBillings", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Handles subscription membership, setting tblLedgerCode on added items and clearing it on
    ''' removed ones when it still points here.
    ''' </summary>
    Private Sub FixuptblSubscriptions(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblSubscription In e.NewItems

                item.tblLedgerCode = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If (Not item.ChangeTracker.ChangeTrackingEnabled) Then
                        item.StartTracking()
                    End If

                    ChangeTracker.RecordAdditionToCollectionProperties("tblSubscriptions", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblSubscription In e.OldItems
                If ReferenceEquals(item.tblLedgerCode, Me) Then item.tblLedgerCode = Nothing
                If ChangeTracker.ChangeTrackingEnabled Then
                    ' The removal is recorded only while tracking is enabled on this ledger code.
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblSubscriptions", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Synchronises subscription applications with this ledger code.
    ''' </summary>
    Private Sub FixuptblSubscriptionApplications(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblSubscriptionApplication In e.NewItems

                ' Each added application is pointed at this ledger code before any tracking step.
                item.tblLedgerCode = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If (Not item.ChangeTracker.ChangeTrackingEnabled) Then
                        item.StartTracking()
                    End If

                    ChangeTracker.RecordAdditionToCollectionProperties("tblSubscriptionApplications", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblSubscriptionApplication In e.OldItems
                If ReferenceEquals(item.tblLedgerCode, Me) Then item.tblLedgerCode = Nothing
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblSubscriptionApplications", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Keeps teacher payments linked through tblLedgerCode while they sit in tblTeacherPayments.
    ''' </summary>
    Private Sub FixuptblTeacherPayments(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblTeacherPayment In e.NewItems

                item.tblLedgerCode = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If (Not item.ChangeTracker.ChangeTrackingEnabled) Then
                        item.StartTracking()
                    End If

                    ChangeTracker.RecordAdditionToCollectionProperties("tblTeacherPayments", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblTeacherPayment In e.OldItems
                ' A payment already reassigned elsewhere keeps its new ledger code.
                If ReferenceEquals(item.tblLedgerCode, Me) Then item.tblLedgerCode = Nothing
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblTeacherPayments", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Handles activity rate membership changes in the same link-track-record order as the other
    ''' handlers.
    ''' </summary>
    Private Sub FixuptblActivityRates(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblActivityRate In e.NewItems

                item.tblLedgerCode = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If (Not item.ChangeTracker.ChangeTrackingEnabled) Then
                        item.StartTracking()
                    End If

                    ' The addition is logged under the name tblActivityRates while tracking is on.
                    ChangeTracker.RecordAdditionToCollectionProperties("tblActivityRates", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblActivityRate In e.OldItems
                If ReferenceEquals(item.tblLedgerCode, Me) Then item.tblLedgerCode = Nothing
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblActivityRates", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Synchronises events with this ledger code, including the removals that follow
    ''' ClearNavigationProperties on delete.
    ''' </summary>
    Private Sub FixuptblEvents(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblEvent In e.NewItems

                item.tblLedgerCode = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If (Not item.ChangeTracker.ChangeTrackingEnabled) Then
                        item.StartTracking()
                    End If

                    ChangeTracker.RecordAdditionToCollectionProperties("tblEvents", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblEvent In e.OldItems
                ' During a delete-driven clear, each event still pointing here is detached from
                ' this ledger code.
                If ReferenceEquals(item.tblLedgerCode, Me) Then item.tblLedgerCode = Nothing
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblEvents", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Keeps groups linked to this ledger code while they are in tblGroups.
    ''' </summary>
    Private Sub FixuptblGroups(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblGroup In e.NewItems

                item.tblLedgerCode = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    ' A group not yet tracking starts tracking when added to a tracked parent.
                    If (Not item.ChangeTracker.ChangeTrackingEnabled) Then
                        item.StartTracking()
                    End If

                    ChangeTracker.RecordAdditionToCollectionProperties("tblGroups", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblGroup In e.OldItems
                If ReferenceEquals(item.tblLedgerCode, Me) Then item.tblLedgerCode = Nothing
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblGroups", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Maintains the hires relationship of tblParameterFinance. It writes
    ''' tblLedgerCodeByDefaultLedgerCodeForHires, not tblLedgerCode, so membership here leaves the
    ''' record's other ledger code link untouched.
    ''' </summary>
    Private Sub FixuptblParameterFinanceByDefaultLedgerCodeForHires(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblParameterFinance In e.NewItems

                ' Only the hires-side reference is pointed here. A parameter record can sit in
                ' both collections with each link set independently.
                item.tblLedgerCodeByDefaultLedgerCodeForHires = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If (Not item.ChangeTracker.ChangeTrackingEnabled) Then
                        item.StartTracking()
                    End If

                    ChangeTracker.RecordAdditionToCollectionProperties("tblParameterFinanceByDefaultLedgerCodeForHires", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblParameterFinance In e.OldItems
                ' The hires reference is cleared only when it still points at this ledger code.
                ' The record's other ledger code link is not touched.
                If ReferenceEquals(item.tblLedgerCodeByDefaultLedgerCodeForHires, Me) Then item.tblLedgerCodeByDefaultLedgerCodeForHires = Nothing
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblParameterFinanceByDefaultLedgerCodeForHires", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Maintains the second parameter relationship through tblLedgerCodeByDDLedgerCodeID, logged
    ''' under its own collection name so the two relationships stay distinct in the tracker.
    ''' </summary>
    Private Sub FixuptblParameterFinanceByDDLedgerCodeID(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblParameterFinance In e.NewItems

                ' Sets only the second back-reference of the parameter record, independent of the
                ' hires link.
                item.tblLedgerCodeByDDLedgerCodeID = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If (Not item.ChangeTracker.ChangeTrackingEnabled) Then
                        item.StartTracking()
                    End If

                    ChangeTracker.RecordAdditionToCollectionProperties("tblParameterFinanceByDDLedgerCodeID", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblParameterFinance In e.OldItems
                ' Clears the second link only when it names this ledger code, leaving any
                ' reassignment to another code in place.
                If ReferenceEquals(item.tblLedgerCodeByDDLedgerCodeID, Me) Then item.tblLedgerCodeByDDLedgerCodeID = Nothing
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblParameterFinanceByDDLedgerCodeID", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Keeps debtor billing adjustments linked to this ledger code while they are in
    ''' tblDebtorBillingAdjustments.
    ''' </summary>
    Private Sub FixuptblDebtorBillingAdjustments(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblDebtorBillingAdjustment In e.NewItems

                item.tblLedgerCode = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If (Not item.ChangeTracker.ChangeTrackingEnabled) Then
                        item.StartTracking()
                    End If

                    ChangeTracker.RecordAdditionToCollectionProperties("tblDebtorBillingAdjustments", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblDebtorBillingAdjustment In e.OldItems
                ' An adjustment already moved to another ledger code is not detached. Only its
                ' removal from this list is logged.
                If ReferenceEquals(item.tblLedgerCode, Me) Then item.tblLedgerCode = Nothing
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblDebtorBillingAdjustments", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Synchronises invoice lines with this ledger code whenever tblDLInvoiceLines changes outside
    ''' deserialization.
    ''' </summary>
    Private Sub FixuptblDLInvoiceLines(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblDLInvoiceLine In e.NewItems

                item.tblLedgerCode = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If (Not item.ChangeTracker.ChangeTrackingEnabled) Then
                        item.StartTracking()
                    End If

                    ' The addition is recorded under the name tblDLInvoiceLines while tracking is
                    ' enabled.
                    ChangeTracker.RecordAdditionToCollectionProperties("tblDLInvoiceLines", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblDLInvoiceLine In e.OldItems
                If ReferenceEquals(item.tblLedgerCode, Me) Then item.tblLedgerCode = Nothing
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblDLInvoiceLines", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Keeps teacher pay claims linked. It is the last collection cleared when the entity moves to
    ''' Deleted.
    ''' </summary>
    Private Sub FixuptblTeacherPayClaims(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblTeacherPayClaim In e.NewItems

                item.tblLedgerCode = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If (Not item.ChangeTracker.ChangeTrackingEnabled) Then
                        ' A claim that is not yet tracking starts tracking when added to a tracked
                        ' ledger code.
                        item.StartTracking()
                    End If

                    ChangeTracker.RecordAdditionToCollectionProperties("tblTeacherPayClaims", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblTeacherPayClaim In e.OldItems
                ' The back-reference is cleared only when it still names this ledger code, so a
                ' claim reassigned to another code keeps that code.
                If ReferenceEquals(item.tblLedgerCode, Me) Then item.tblLedgerCode = Nothing
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblTeacherPayClaims", item)
                End If
            Next
        End If
    End Sub

End Class
End Namespace
