' Holds the invoice-set entity as a self-tracking object: five primitive properties, six child
' collections and a change tracker, all marked as data members for serialization. Primitive
' setters record the old value and pass through OnPropertyChanged, which moves an unchanged object
' to Modified. Each child collection has a fixup handler that sets the child's back-reference and
' records additions and removals while tracking is on. Serialization callbacks switch that fixup
' off while members are read and switch tracking on afterwards. When the tracker reports a change
' to Deleted, every child collection is cleared.
Option Strict On

Imports System
Imports System.Collections.Specialized
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Formatters
Imports System.Runtime.Serialization.Formatters.Binary

Namespace Models

<KnownType(GetType(tblDLCreditSubmission))> _
<KnownType(GetType(tblDLInvoice))> _
<KnownType(GetType(tblJournalLine))> _
<KnownType(GetType(tblPayslipLine))> _
<KnownType(GetType(tblResourceApplication))> _
<KnownType(GetType(tblDLCredit))> _
<Serializable()> _
<DataContract(IsReference:=True)> _
Partial Public Class tblInvoiceSet
    Implements INotifyPropertyChanged
    Implements IObjectWithChangeTracker


#Region "Primitive Properties"

    ''' <summary>
    ''' Part of the key, so its setter refuses changes once the object is tracked and no longer new.
    ''' </summary>
    <DataMember()> _
    Public Property InvoiceSetId() As Guid
        Get
            Return _invoiceSetId
        End Get
        Set(value As Guid)
            If Not Object.Equals(_invoiceSetId, value) Then
                ' For example, a tracked object in the Modified state throws here and keeps its
                ' Guid, while an Added or untracked object accepts the new value.
                If Me.ChangeTracker.ChangeTrackingEnabled AndAlso Me.ChangeTracker.State <> ObjectState.Added Then
                    Throw New InvalidOperationException("The property 'InvoiceSetId' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                _invoiceSetId = value
                OnPropertyChanged("InvoiceSetId")
            End If
        End Set
    End Property
    Private _invoiceSetId As Guid

    ''' <summary>
    ''' Like the other primitive setters, a value equal by Object.Equals is ignored. Otherwise, the
    ''' old value goes to RecordOriginalValue before the field is overwritten, since afterwards only
    ''' the new value remains. Nothing and an empty string are different values here, so switching
    ''' between them counts as a change.
    ''' </summary>
    <DataMember()>
    Public Property InvoiceSetShortDsc() As String
        Get
            Return _invoiceSetShortDsc
        End Get
        Set(value As String)
            If Not Object.Equals(_invoiceSetShortDsc, value) Then
                ChangeTracker.RecordOriginalValue("InvoiceSetShortDsc", _invoiceSetShortDsc)
                _invoiceSetShortDsc = value
                OnPropertyChanged("InvoiceSetShortDsc")
            End If
        End Set
    End Property
    Private _invoiceSetShortDsc As String

    <DataMember()> _
    Public Property InvoiceSetDsc() As String
        Get
            Return _invoiceSetDsc
        End Get
        Set(value As String)
            If Not Object.Equals(_invoiceSetDsc, value) Then
                ChangeTracker.RecordOriginalValue("InvoiceSetDsc", _invoiceSetDsc)
                _invoiceSetDsc = value
                OnPropertyChanged("InvoiceSetDsc")
            End If
        End Set
    End Property
    Private _invoiceSetDsc As String


    ''' <summary>
    ''' Read and written by SetArchive and GetArchive in the record-card members.
    ''' </summary>
    <DataMember()>
    Public Property Archive() As Boolean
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
    Private _archive As Boolean

    ''' <summary>
    ''' Object.Equals on two DateTime values compares ticks and ignores Kind, so the same ticks with
    ''' a different Kind are not treated as a change.
    ''' </summary>
    <DataMember()> _
    Public Property CreatedDate() As DateTime
        Get
            Return _createdDate
        End Get
        Set(value As DateTime)
            If Not Object.Equals(_createdDate, value) Then
                ChangeTracker.RecordOriginalValue("CreatedDate", _createdDate)
                _createdDate = value
                OnPropertyChanged("CreatedDate")
            End If
        End Set
    End Property
    Private _createdDate As DateTime

    ''' <summary>
    ''' A Short, so only -32768 through 32767 fit; under Option Strict, callers must narrow wider
    ''' integers explicitly.
    ''' </summary>
    <DataMember()> _
    Public Property Position() As Short
        Get
            Return _position
        End Get
        Set(value As Short)
            If Not Object.Equals(_position, value) Then
                ChangeTracker.RecordOriginalValue("Position", _position)
                _position = value
                OnPropertyChanged("Position")
            End If
        End Set
    End Property
    Private _position As Short

#End Region

#Region "Navigation Properties"

    ''' <summary>
    ''' The getter creates the collection on first use and attaches the fixup handler, so each
    ''' collection instance has exactly one handler.
    ''' </summary>
    <DataMember()> _
    Public Property tblDLCreditSubmissions() As TrackableCollection(Of tblDLCreditSubmission)
        Get
            If _tblDLCreditSubmissions Is Nothing Then
                _tblDLCreditSubmissions = New TrackableCollection(Of tblDLCreditSubmission)()
                AddHandler _tblDLCreditSubmissions.CollectionChanged, AddressOf FixuptblDLCreditSubmissions
            End If
            Return _tblDLCreditSubmissions
        End Get
        Set(value As TrackableCollection(Of tblDLCreditSubmission))
            ' Assigning the same instance does nothing, and replacing the collection is allowed
            ' only while tracking is off.
            If Not Object.ReferenceEquals(_tblDLCreditSubmissions, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                ' The handler moves from the old collection to the new one, so edits to a detached
                ' collection no longer reach this set. Items already in the new collection get no
                ' fixup, so their back-reference is not set by this assignment.
                If _tblDLCreditSubmissions IsNot Nothing Then
                    RemoveHandler _tblDLCreditSubmissions.CollectionChanged, AddressOf FixuptblDLCreditSubmissions
                End If
                _tblDLCreditSubmissions = value
                ' Assigning Nothing is allowed, and the next getter call then creates an empty
                ' collection.
                If _tblDLCreditSubmissions IsNot Nothing Then
                    AddHandler _tblDLCreditSubmissions.CollectionChanged, AddressOf FixuptblDLCreditSubmissions
                End If
                ' Uses the navigation notifier, so swapping a collection raises PropertyChanged
                ' without changing the object state.
                OnNavigationPropertyChanged("tblDLCreditSubmissions")
            End If
        End Set
    End Property
    Private _tblDLCreditSubmissions As TrackableCollection(Of tblDLCreditSubmission)

    ''' <summary>
    ''' Same lazy creation, handler swap and tracking rule as tblDLCreditSubmissions, with
    ''' FixuptblDLInvoices as the handler.
    ''' </summary>
    <DataMember()> _
    Public Property tblDLInvoices() As TrackableCollection(Of tblDLInvoice)
        Get
            If _tblDLInvoices Is Nothing Then
                _tblDLInvoices = New TrackableCollection(Of tblDLInvoice)()
                AddHandler _tblDLInvoices.CollectionChanged, AddressOf FixuptblDLInvoices
            End If
            Return _tblDLInvoices
        End Get
        Set(value As TrackableCollection(Of tblDLInvoice))
            If Not Object.ReferenceEquals(_tblDLInvoices, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblDLInvoices IsNot Nothing Then
                    RemoveHandler _tblDLInvoices.CollectionChanged, AddressOf FixuptblDLInvoices
                End If
                _tblDLInvoices = value
                If _tblDLInvoices IsNot Nothing Then
                    AddHandler _tblDLInvoices.CollectionChanged, AddressOf FixuptblDLInvoices
                End If
                OnNavigationPropertyChanged("tblDLInvoices")
            End If
        End Set
    End Property
    Private _tblDLInvoices As TrackableCollection(Of tblDLInvoice)

    ''' <summary>
    ''' Same pattern again, with FixuptblJournalLines as the handler.
    ''' </summary>
    <DataMember()> _
    Public Property tblJournalLines() As TrackableCollection(Of tblJournalLine)
        Get
            If _tblJournalLines Is Nothing Then
                _tblJournalLines = New TrackableCollection(Of tblJournalLine)()
                AddHandler _tblJournalLines.CollectionChanged, AddressOf FixuptblJournalLines
            End If
            Return _tblJournalLines
        End Get
        Set(value As TrackableCollection(Of tblJournalLine))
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
    ''' Same pattern again, with FixuptblPayslipLines as the handler.
    ''' </summary>
    <DataMember()> _
    Public Property tblPayslipLines() As TrackableCollection(Of tblPayslipLine)
        Get
            If _tblPayslipLines Is Nothing Then
                _tblPayslipLines = New TrackableCollection(Of tblPayslipLine)()
                AddHandler _tblPayslipLines.CollectionChanged, AddressOf FixuptblPayslipLines
            End If
            Return _tblPayslipLines
        End Get
        Set(value As TrackableCollection(Of tblPayslipLine))
            If Not Object.ReferenceEquals(_tblPayslipLines, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblPayslipLines IsNot Nothing Then
                    RemoveHandler _tblPayslipLines.CollectionChanged, AddressOf FixuptblPayslipLines
                End If
                _tblPayslipLines = value
                If _tblPayslipLines IsNot Nothing Then
                    AddHandler _tblPayslipLines.CollectionChanged, AddressOf FixuptblPayslipLines
                End If
                OnNavigationPropertyChanged("tblPayslipLines")
            End If
        End Set
    End Property
    Private _tblPayslipLines As TrackableCollection(Of tblPayslipLine)

    ''' <summary>
    ''' Same pattern again, with FixuptblResourceApplications as the handler.
    ''' </summary>
    <DataMember()> _
    Public Property tblResourceApplications() As TrackableCollection(Of tblResourceApplication)
        Get
            If _tblResourceApplications Is Nothing Then
                _tblResourceApplications = New TrackableCollection(Of tblResourceApplication)()
                AddHandler _tblResourceApplications.CollectionChanged, AddressOf FixuptblResourceApplications
            End If
            Return _tblResourceApplications
        End Get
        Set(value As TrackableCollection(Of tblResourceApplication))
            If Not Object.ReferenceEquals(_tblResourceApplications, value) Then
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
    Private _tblResourceApplications As TrackableCollection(Of tblResourceApplication)

    ''' <summary>
    ''' Same pattern again, with FixuptblDLCredits as the handler.
    ''' </summary>
    <DataMember()> _
    Public Property tblDLCredits() As TrackableCollection(Of tblDLCredit)
        Get
            If _tblDLCredits Is Nothing Then
                _tblDLCredits = New TrackableCollection(Of tblDLCredit)()
                AddHandler _tblDLCredits.CollectionChanged, AddressOf FixuptblDLCredits
            End If
            Return _tblDLCredits
        End Get
        Set(value As TrackableCollection(Of tblDLCredit))
            If Not Object.ReferenceEquals(_tblDLCredits, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblDLCredits IsNot Nothing Then
                    RemoveHandler _tblDLCredits.CollectionChanged, AddressOf FixuptblDLCredits
                End If
                _tblDLCredits = value
                If _tblDLCredits IsNot Nothing Then
                    AddHandler _tblDLCredits.CollectionChanged, AddressOf FixuptblDLCredits
                End If
                OnNavigationPropertyChanged("tblDLCredits")
            End If
        End Set
    End Property
    Private _tblDLCredits As TrackableCollection(Of tblDLCredit)

#End Region

#Region "ChangeTracking"

    ''' <summary>
    ''' Unchanged becomes Modified, while Added and Deleted are kept. For example, editing a new
    ''' Added record leaves it Added, and editing a Deleted one does not bring it back to Modified.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(propertyName As [String])
        If (ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted) Then
            ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Only notifies listeners; the object state is left alone.
    ''' </summary>
    Protected Overridable Sub OnNavigationPropertyChanged(propertyName As [String])
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' The event is private and implements the interface event, so listeners can attach only
    ''' through an INotifyPropertyChanged reference.
    ''' </summary>
    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' The getter creates a tracker on first use, and the setter moves the state-change handler
    ''' from the old tracker to the new one, so only the current tracker can trigger clearing on
    ''' delete.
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
    ''' <summary>
    ''' NonSerialized applies to formatter-based serialization; the DataContract serializer works
    ''' through the DataMember property above.
    ''' </summary>
    <NonSerialized()> _
    Private _changeTracker As ObjectChangeTracker


    ''' <summary>
    ''' A change to Deleted clears all six child collections before the state moves on; other state
    ''' changes do nothing here.
    ''' </summary>
    Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
        If e.NewState = ObjectState.Deleted Then
            ClearNavigationProperties()
        End If
    End Sub

#End Region

#Region "Association Fixup"


    ''' <summary>
    ''' True only between the OnDeserializing and OnDeserialized callbacks; while it is true, the
    ''' fixup handlers return at once.
    ''' </summary>
    Protected Property IsDeserializing() As Boolean
        Get
            Return _isDeserializing
        End Get
        Private Set(value As Boolean)
            _isDeserializing = value
        End Set
    End Property
    Private _isDeserializing As Boolean

    ''' <summary>
    ''' Set before any member is read, so children added to collections during deserialization are
    ''' not recorded again as new additions.
    ''' </summary>
    <OnDeserializing()> _
    Public Sub OnDeserializingMethod(context As StreamingContext)
        IsDeserializing = True
    End Sub

    ''' <summary>
    ''' Runs after all members are read, which ends the fixup pause and turns tracking on, including
    ''' for copies made by Clone.
    ''' </summary>
    <OnDeserialized()> _
    Public Sub OnDeserializedMethod(context As StreamingContext)
        IsDeserializing = False
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    ''' <summary>
    ''' Uses the getters, so a collection that was never created is created empty and then cleared.
    ''' </summary>
    Protected Overridable Sub ClearNavigationProperties()
        tblDLCreditSubmissions.Clear()
        tblDLInvoices.Clear()
        tblJournalLines.Clear()
        tblPayslipLines.Clear()
        tblResourceApplications.Clear()
        tblDLCredits.Clear()
    End Sub

    ''' <summary>
    ''' The collection raises this handler after every change, and it keeps the children's
    ''' back-references and the tracker's record in step with the collection.
    ''' </summary>
    Private Sub FixuptblDLCreditSubmissions(sender As Object, e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        ' Each added child is pointed at this set. When this set is tracking, the child starts
        ' tracking too if it was not, and the addition is then recorded under the collection's
        ' name.
        If e.NewItems IsNot Nothing Then
            For Each item As tblDLCreditSubmission In e.NewItems
                item.tblInvoiceSet = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblDLCreditSubmissions", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblDLCreditSubmission In e.OldItems
                ' Clears the back-reference only if it still points here. For example, a child
                ' moved from set A to set B that already points at B keeps B when A reports the
                ' removal.
                If ReferenceEquals(item.tblInvoiceSet, Me) Then
                    item.tblInvoiceSet = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblDLCreditSubmissions", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same steps as FixuptblDLCreditSubmissions, recorded under "tblDLInvoices".
    ''' </summary>
    Private Sub FixuptblDLInvoices(sender As Object, e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblDLInvoice In e.NewItems
                item.tblInvoiceSet = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblDLInvoices", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblDLInvoice In e.OldItems
                If ReferenceEquals(item.tblInvoiceSet, Me) Then
                    item.tblInvoiceSet = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblDLInvoices", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same steps, recorded under "tblJournalLines".
    ''' </summary>
    Private Sub FixuptblJournalLines(sender As Object, e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblJournalLine In e.NewItems
                item.tblInvoiceSet = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblJournalLines", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblJournalLine In e.OldItems
                If ReferenceEquals(item.tblInvoiceSet, Me) Then
                    item.tblInvoiceSet = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblJournalLines", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same steps, recorded under "tblPayslipLines".
    ''' </summary>
    Private Sub FixuptblPayslipLines(sender As Object, e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblPayslipLine In e.NewItems
                item.tblInvoiceSet = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblPayslipLines", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblPayslipLine In e.OldItems
                If ReferenceEquals(item.tblInvoiceSet, Me) Then
                    item.tblInvoiceSet = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblPayslipLines", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same steps, recorded under "tblResourceApplications".
    ''' </summary>
    Private Sub FixuptblResourceApplications(sender As Object, e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblResourceApplication In e.NewItems
                item.tblInvoiceSet = Me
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
                If ReferenceEquals(item.tblInvoiceSet, Me) Then
                    item.tblInvoiceSet = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblResourceApplications", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same steps, recorded under "tblDLCredits"; when this set is not tracking, only the
    ''' back-references change.
    ''' </summary>
    Private Sub FixuptblDLCredits(sender As Object, e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblDLCredit In e.NewItems
                item.tblInvoiceSet = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblDLCredits", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblDLCredit In e.OldItems
                If ReferenceEquals(item.tblInvoiceSet, Me) Then
                    item.tblInvoiceSet = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblDLCredits", item)
                End If
            Next
        End If
    End Sub


#End Region


End Class

End Namespace
