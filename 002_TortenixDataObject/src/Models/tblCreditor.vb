' Defines the creditor entity, a self-tracking record keyed by a Guid that it shares with a
' one-to-one contact record, plus bank details, a pay name, an account number, a credit limit and
' an archive flag. Primitive setters record original values in the ObjectChangeTracker and raise
' PropertyChanged, while the tblContact reference and the credit and invoice collections are kept
' consistent by the Fixup methods, which maintain the reverse references and spread tracking. The
' key and the contact are linked in both directions: changing Creditor drops a contact whose
' ContactID no longer matches, and assigning a contact copies its ContactID into Creditor. Fixups
' are suspended during deserialization and tracking is enabled once it completes. The IRecordCard
' members derive the display name and archive state from the contact.
Imports System.Runtime.Serialization
Imports System.Data.Objects
Imports System.Data.Objects.DataClasses
Imports Tortenix.Manager.DataObject
Imports Tortenix.DataObject.Models
Imports System.ComponentModel

Namespace Models
<DataContract(IsReference:=True)> _
<KnownType(GetType(tblCLCredit))> _
<KnownType(GetType(tblCLInvoice))> _
<KnownType(GetType(tblContact))> _
<Serializable()> _
Public Class tblCreditor
    Implements IRecordCard
    Implements IObjectWithChangeTracker
    Implements INotifyPropertyChanged

    #Region "Restrict Access for Sub Types"

    ''' <summary>
    ''' Every value is assigned through its property setter, so each one passes through the tracker
    ''' and raises PropertyChanged.
    ''' </summary>
    Public Sub New()
        Me.Creditor = System.Guid.NewGuid()
        Me.PayName = ""
        Me.BankSort = ""
        Me.BankAcc = ""
        Me.BankName = ""
        Me.AccountNo = ""
        ' Assigning the contact runs FixuptblContact, which points the contact back at this
        ' creditor and copies its ContactID into Creditor; the next line then writes the creditor
        ' key into the contact so both hold the same Guid.
        Me.tblContact = New tblContact()
        Me.tblContact.ContactID = Me.Creditor
        ' The category marks the new contact as belonging to a creditor.
        Me.tblContact.ContactCategory = Models.tblContact.eContactCategory.Creditor
        Me.CreditLimit = 0
    End Sub

    #End Region

    #Region "Primitive Properties"

    <DataMember()> _
    Public Property Creditor() As System.Guid
        Get
            Return _creditor
        End Get
        Set(ByVal value As System.Guid)
            If Not Object.Equals(Me._creditor, value) Then
                ' A new key is accepted only while untracked or Added; for example, changing
                ' Creditor on a tracked, Unchanged creditor throws instead of re-keying it.
                If Me.ChangeTracker.ChangeTrackingEnabled AndAlso Me.ChangeTracker.State <> ObjectState.Added Then
                    Throw New System.InvalidOperationException("The property 'Creditor' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                ' Outside deserialization, a contact whose ContactID differs from the new key is
                ' detached because the two must share one key; while deserializing, the key and
                ' contact are restored as stored.
                If Not Me.IsDeserializing Then
                    If Me.tblContact IsNot Nothing AndAlso Not Object.Equals(Me.tblContact.ContactID, value) Then
                        Me.tblContact = Nothing
                    End If
                End If
                Me._creditor = value
                Me.OnPropertyChanged("Creditor")
            End If
        End Set
    End Property
    Private _creditor As System.Guid

    <DataMember()> _
    Public Property BankSort() As String
        Get
            Return _bankSort
        End Get
        Set(ByVal value As String)
            If Not Object.Equals(Me._bankSort, value) Then
                ' Each primitive setter hands the old value to the tracker before overwriting it,
                ' then OnPropertyChanged marks the entity Modified unless it is Added or Deleted.
                Me.ChangeTracker.RecordOriginalValue("BankSort", Me._bankSort)
                Me._bankSort = value
                Me.OnPropertyChanged("BankSort")
            End If
        End Set
    End Property
    Private _bankSort As String

    <DataMember()> _
    Public Property BankAcc() As String
        Get
            Return _bankAcc
        End Get
        Set(ByVal value As String)
            If Not Object.Equals(Me._bankAcc, value) Then
                Me.ChangeTracker.RecordOriginalValue("BankAcc", Me._bankAcc)
                Me._bankAcc = value
                Me.OnPropertyChanged("BankAcc")
            End If
        End Set
    End Property
    Private _bankAcc As String

    <DataMember()> _
    Public Property BankName() As String
        Get
            Return _bankName
        End Get
        Set(value As String)
            If Not Object.Equals(_bankName, value) Then
                Me.ChangeTracker.RecordOriginalValue("BankName", Me._bankName)
                Me._bankName = value
                Me.OnPropertyChanged("BankName")
            End If
        End Set
    End Property
    Private _bankName As String

    <DataMember()> _
    Public Property PayName() As String
        Get
            Return _payName
        End Get
        Set(value As String)
            If Not Object.Equals(_payName, value) Then
                Me.ChangeTracker.RecordOriginalValue("PayName", Me._payName)
                Me._payName = value
                Me.OnPropertyChanged("PayName")
            End If
        End Set
    End Property
    Private _payName As String

    <DataMember()> _
    Public Property CreditLimit() As Integer
        Get
            Return _creditLimit
        End Get
        Set(value As Integer)
            ' Object.Equals boxes both integers, so an equal credit limit, such as setting 0 when
            ' already 0, records nothing and raises no event.
            If Not Object.Equals(_creditLimit, value) Then
                Me.ChangeTracker.RecordOriginalValue("CreditLimit", Me._creditLimit)
                Me._creditLimit = value
                Me.OnPropertyChanged("CreditLimit")
            End If
        End Set
    End Property
    Private _creditLimit As Integer

    <DataMember()> _
    Public Property AccountNo() As String
        Get
            Return _accountNo
        End Get
        Set(value As String)
            If Not Object.Equals(_accountNo, value) Then
                Me.ChangeTracker.RecordOriginalValue("AccountNo", Me._accountNo)
                Me._accountNo = value
                Me.OnPropertyChanged("AccountNo")
            End If
        End Set
    End Property
    Private _accountNo As String

    <DataMember()> _
    Public Property Archive() As Boolean
        Get
            Return _archive
        End Get
        Set(ByVal value As Boolean)
            If Not Object.Equals(Me._archive, value) Then
                Me.ChangeTracker.RecordOriginalValue("Archive", Me._archive)
                Me._archive = value
                Me.OnPropertyChanged("Archive")
            End If
        End Set
    End Property
    Private _archive As Boolean

    #End Region

    #Region "Refcount Collection Interface"

    ''' <summary>
    ''' Archiving goes through the Archive property, so it is recorded and saved like any other
    ''' edit.
    ''' </summary>
    Public Sub SetArchive(Archive As Boolean) Implements IRecordCard.SetArchive
        Me.Archive = Archive
    End Sub

#End Region

    #Region "Navigation Properties"

    <DataMember()> _
    Public Property tblCLCredits() As TrackableCollection(Of tblCLCredit)
        Get
            ' Created on first read with its fixup already attached, so credits added through the
            ' getter always get their back-reference.
            If _tblCLCredits Is Nothing Then
                _tblCLCredits = New TrackableCollection(Of tblCLCredit)()
                AddHandler _tblCLCredits.CollectionChanged, AddressOf FixuptblCLCredits
            End If
            Return _tblCLCredits
        End Get
        Set(value As TrackableCollection(Of tblCLCredit))
            If Not Object.ReferenceEquals(_tblCLCredits, value) Then
                ' Replacing the whole collection is refused while tracking is on; it is meant for
                ' untracked graphs such as one being deserialized.
                If Me.ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                ' The fixup handler moves from the old collection to the new one, so only the
                ' current collection drives back-references.
                If _tblCLCredits IsNot Nothing Then
                    RemoveHandler _tblCLCredits.CollectionChanged, AddressOf FixuptblCLCredits
                End If
                _tblCLCredits = value
                If _tblCLCredits IsNot Nothing Then
                    AddHandler _tblCLCredits.CollectionChanged, AddressOf FixuptblCLCredits
                End If
                OnNavigationPropertyChanged("tblCLCredits")
            End If
        End Set
    End Property
    Private _tblCLCredits As TrackableCollection(Of tblCLCredit)

    <DataMember()> _
    Public Property tblCLInvoices() As TrackableCollection(Of tblCLInvoice)
        Get
            ' Same lazy creation and wiring as the credits collection, with invoices fixed up by
            ' FixuptblCLInvoices.
            If _tblCLInvoices Is Nothing Then
                _tblCLInvoices = New TrackableCollection(Of tblCLInvoice)()
                AddHandler _tblCLInvoices.CollectionChanged, AddressOf FixuptblCLInvoices
            End If
            Return _tblCLInvoices
        End Get
        Set(value As TrackableCollection(Of tblCLInvoice))
            If Not Object.ReferenceEquals(_tblCLInvoices, value) Then
                If Me.ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblCLInvoices IsNot Nothing Then
                    RemoveHandler _tblCLInvoices.CollectionChanged, AddressOf FixuptblCLInvoices
                End If
                _tblCLInvoices = value
                If _tblCLInvoices IsNot Nothing Then
                    AddHandler _tblCLInvoices.CollectionChanged, AddressOf FixuptblCLInvoices
                End If
                OnNavigationPropertyChanged("tblCLInvoices")
            End If
        End Set
    End Property
    Private _tblCLInvoices As TrackableCollection(Of tblCLInvoice)

    <DataMember()> _
    Public Property tblContact() As tblContact
        Get
            Return _tblContact
        End Get
        Set(ByVal value As tblContact)
            If Not Object.ReferenceEquals(_tblContact, value) Then
                ' For a tracked creditor that is not Added, a new non-null contact must carry the
                ' same key; for example, Creditor X with a contact whose ContactID is Y throws,
                ' whereas assigning Nothing is always allowed.
                If Me.ChangeTracker.ChangeTrackingEnabled AndAlso Me.ChangeTracker.State <> ObjectState.Added AndAlso value IsNot Nothing Then
                    If Not Object.Equals(Me.Creditor, value.ContactID) Then
                        Throw New InvalidOperationException("The principal end of an identifying relationship can only be changed when the dependent end is in the Added state.")
                    End If
                End If

                ' The previous contact is kept so the fixup can detach it and record it as the
                ' original value.
                Dim previousValue As tblContact = Me._tblContact
                Me._tblContact = value

                Me.FixuptblContact(previousValue)
                Me.OnNavigationPropertyChanged("tblContact")
            End If
        End Set
    End Property
    Private _tblContact As tblContact



    Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
        ' Added and Deleted are left unchanged; Unchanged or Modified becomes Modified, so editing
        ' BankSort on a loaded creditor flags it for update.
        If ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted Then
            ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Reference changes raise PropertyChanged without touching the state; FixuptblContact records
    ''' them in the tracker instead.
    ''' </summary>
    Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub

    Private Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

#End Region

    #Region "ChangeTracking"

    <DataMember()> _
    Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            ' Any read through this property yields a tracker and attaches
            ' HandleObjectStateChanging exactly once for that tracker.
            If _changeTracker Is Nothing Then
                _changeTracker = New ObjectChangeTracker()
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
        End Get
        Set(value As ObjectChangeTracker)
            ' Swapping trackers moves the handler so the old tracker no longer drives this entity.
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
    ''' Binary serialization skips the field, while DataContractSerializer writes the tracker
    ''' through the DataMember property.
    ''' </summary>
    <NonSerialized()> _
    Private _changeTracker As ObjectChangeTracker

    Private Sub HandleObjectStateChanging(ByVal sender As Object, ByVal e As ObjectStateChangingEventArgs)
        ' When this creditor is being deleted, its credits, invoices and contact link are cleared.
        If e.NewState = ObjectState.Deleted Then
            ClearNavigationProperties()
        End If
    End Sub

    ''' <summary>
    ''' Meant to be attached to another object's ObjectStateChanging event; when that event reports
    ''' a move to Deleted, this creditor is marked deleted as well.
    ''' </summary>
    Friend Sub HandleCascadeDelete(ByVal sender As Object, ByVal e As ObjectStateChangingEventArgs)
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
        ' Set before members are read so every Fixup method returns at once while the graph is
        ' rebuilt.
        IsDeserializing = True
    End Sub

    <OnDeserialized()> _
    Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
        IsDeserializing = False
        ' The creditor becomes tracked after deserialization, so edits to a loaded or cloned
        ' instance are recorded.
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    Protected Overridable Sub ClearNavigationProperties()
        tblCLCredits.Clear()
        tblCLInvoices.Clear()
        ' Assigning Nothing passes the identifying-relationship check and runs FixuptblContact,
        ' which clears the contact's back-reference.
        Me.tblContact = Nothing
    End Sub

    Private Sub FixuptblContact(ByVal previousValue As tblContact)
        If Me.IsDeserializing Then
            Return
        End If

        ' The old contact is detached only if it still points at this creditor, so one that
        ' already belongs to another creditor is left alone.
        If previousValue IsNot Nothing AndAlso Object.ReferenceEquals(previousValue.tblCreditor, Me) Then
            previousValue.tblCreditor = Nothing
        End If

        If Me.tblContact IsNot Nothing Then
            Me.tblContact.tblCreditor = Me
            ' Copying the contact's ID keeps the shared key; because the values now match, the
            ' Creditor setter does not detach the contact again.
            Me.Creditor = Me.tblContact.ContactID
        End If

        If Me.ChangeTracker.ChangeTrackingEnabled Then
            ' If the contact now assigned is the one stored as original, the relationship is back
            ' where it started and the entry is dropped; for example, after A is replaced by B
            ' (recording A), assigning A again removes the record.
            If Me.ChangeTracker.OriginalValues.ContainsKey("tblContact") AndAlso Object.ReferenceEquals(Me.ChangeTracker.OriginalValues("tblContact"), Me.tblContact) Then
                Me.ChangeTracker.OriginalValues.Remove("tblContact")
            Else
                Me.ChangeTracker.RecordOriginalValue("tblContact", previousValue)
            End If

            ' A newly attached contact is brought under tracking only when this creditor is
            ' tracked.
            If Me.tblContact IsNot Nothing AndAlso Not Me.tblContact.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblContact.StartTracking()
            End If
        End If
    End Sub

    Private Sub FixuptblCLCredits(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If Me.IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblCLCredit In e.NewItems
                ' Each new credit is pointed back at this creditor; tracking is started on it and
                ' the addition recorded only when this creditor is tracked.
                item.tblCreditor = Me
                If Me.ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    Me.ChangeTracker.RecordAdditionToCollectionProperties("tblCLCredits", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblCLCredit In e.OldItems
                ' A removed credit loses its back-reference only if it still points here, so
                ' moving a credit to another creditor does not clear its new owner.
                If Object.ReferenceEquals(item.tblCreditor, Me) Then
                    item.tblCreditor = Nothing
                End If
                If Me.ChangeTracker.ChangeTrackingEnabled Then
                    Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblCLCredits", item)
                End If

            Next
        End If
    End Sub

    Private Sub FixuptblCLInvoices(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If Me.IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblCLInvoice In e.NewItems
                ' New invoices are handled as credits are: back-reference set, tracking spread and
                ' the addition recorded when tracked.
                item.tblCreditor = Me
                If Me.ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    Me.ChangeTracker.RecordAdditionToCollectionProperties("tblCLInvoices", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblCLInvoice In e.OldItems
                ' As with credits, a removed invoice keeps a back-reference that already names
                ' another creditor.
                If Object.ReferenceEquals(item.tblCreditor, Me) Then
                    item.tblCreditor = Nothing
                End If
                If Me.ChangeTracker.ChangeTrackingEnabled Then
                    Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblCLInvoices", item)
                End If

            Next
        End If
    End Sub

    #End Region

#Region "Array Interface"

    Public ReadOnly Property RecordCardDsc As String Implements IRecordCard.RecordCardDsc
        Get

            ' This is "" when tblContact is Nothing. For an individual with Title "Mr", FirstName
            ' "Ann" and LastName "Lee", it gives "Mr Ann Lee"; otherwise it gives ContactName.
            If Me.tblContact Is Nothing Then Return ""
            ' Individuals are shown by their name parts; other contacts by ContactName.
            If Me.tblContact.Individual Then
                Return Me.tblContact.Title + " " + Me.tblContact.FirstName + " " + Me.tblContact.LastName
            Else
                Return Me.tblContact.ContactName
            End If

        End Get
    End Property

    ''' <summary>
    ''' The record-card ID is the shared creditor and contact key.
    ''' </summary>
    Public ReadOnly Property RecordCardID As System.Guid Implements IRecordCard.RecordCardID
        Get
            Return Me.Creditor
        End Get
    End Property

    Public ReadOnly Property RecordCardIDColumnName As String Implements IRecordCard.RecordCardIDColumnName
        Get
            Return "Creditor"
        End Get
    End Property

    Public Function GetArchive() As Boolean Implements IRecordCard.GetArchive
        ' Without a contact the creditor reports as not archived, even if its Archive flag is
        ' True.
        If Not Me.tblContact Is Nothing Then
            Return Me.Archive
        Else
            Return False
        End If

    End Function

    Public Sub Delete() Implements IRecordCard.Delete
        Me.MarkAsDeleted()

    End Sub

#End Region

    ''' <summary>
    ''' Reads the key field directly rather than through the property.
    ''' </summary>
    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
        Return Me._creditor
    End Function

    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return "Creditor"
    End Function


    ''' <summary>
    ''' Lists the editable primitive columns; the key Creditor is left out.
    ''' </summary>
    Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        Dim Result As New List(Of String)
        Result.Add("BankSort")
        Result.Add("BankAcc")
        Result.Add("BankName")
        Result.Add("PayName")
        Result.Add("CreditLimit")
        Result.Add("AccountNo")
        Result.Add("Archive")
        Return Result
    End Function

    Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType

        ' Lowercasing makes the match case-insensitive, so "Creditor" and "CREDITOR" both map to
        ' the contact type, and any other name returns Nothing.
        Dim Key As String = ForeignKeyPropertyName.ToLower

        Select Case Key
            Case "creditor"
                Return GetType(tblContact)
        End Select

        Return Nothing

    End Function

    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return "tblCreditor"
    End Function


    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection

        Dim EntityType As Type = Entity.GetType

        ' Matching is on the exact runtime type, so each child type goes to its own collection and
        ' anything else returns False.
        If EntityType Is GetType(tblCLCredit) Then
            Me.tblCLCredits.Add(Entity)
            Return True
        End If


        If EntityType Is GetType(tblCLInvoice) Then
            Me.tblCLInvoices.Add(Entity)
            Return True
        End If


        Return False

    End Function

    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection

        Dim EntityType As Type = Entity.GetType

        ' Returns True for a matching type even when the entity was not in the collection.
        If EntityType Is GetType(tblCLCredit) Then
            Me.tblCLCredits.Remove(Entity)
            Return True
        End If


        If EntityType Is GetType(tblCLInvoice) Then
            Me.tblCLInvoices.Remove(Entity)
            Return True
        End If


        Return False

    End Function


    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        ' Use Serialization to get a deep copy (protect against circular references)
        Dim ser As New DataContractSerializer(GetType(tblCreditor))

        ' The creditor, its contact and its collections are serialized to memory and read back;
        ' IsReference keeps the creditor and contact references pointing at each other in the
        ' copy.
        Using stream As New System.IO.MemoryStream

            ser.WriteObject(stream, Me)

            ' Rewinding is needed because WriteObject leaves the position at the end of the data.
            stream.Position = 0

            ' Deserialization runs OnDeserializedMethod, so the returned copy is tracked while its
            ' fixups were skipped during the read.
            Return CType(ser.ReadObject(stream), tblCreditor)
        End Using
    End Function


End Class
End Namespace
