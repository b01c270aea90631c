' Holds one quote as a change-tracked entity that the DataContractSerializer can serialize, linked
' to a parent invoice, a parent opportunity and a collection of child quote lines. Each non-key
' scalar setter hands its old value to the ChangeTracker, stores the new value, then calls
' OnPropertyChanged, which marks the record Modified unless it is Added or Deleted. Navigation
' setters store the new reference first and then call a Fixup method that keeps both ends of the
' relationship and the matching foreign-key Guid in step; the line collection does the same
' through its CollectionChanged handler. While IsDeserializing is set, all fixup is skipped so the
' serializer can fill members in any order, and OnDeserializedMethod then switches tracking on.
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports System.Collections.Specialized

Namespace Models

''' <summary>
''' KnownType lets the serializer resolve the related entity types held in navigation properties.
''' IsReference:=True keeps object identity, so the cycles between a quote, its lines and its
''' parents are written once instead of recursing.
''' </summary>
<Serializable(), DataContract(IsReference:=True)> _
<KnownType(GetType(tblDLInvoice))> _
<KnownType(GetType(tblOpportunity))> _
<KnownType(GetType(tblQuoteLine))> _
Public Class tblQuote
    Implements System.ComponentModel.INotifyPropertyChanged

    Implements IObjectWithChangeTracker
    ''' <summary>
    ''' Initialises nothing; the change tracker and the line collection are created on first access
    ''' by their getters.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Returns the backing field of the Quote key property.
    ''' </summary>
    Public Function EntityKey() As System.Guid Implements IObjectWithChangeTracker.EntityKey
        Return _quote
    End Function

    ''' <summary>
    ''' A fixed label, the same for every instance.
    ''' </summary>
    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return "Quote"
    End Function

    ''' <summary>
    ''' Builds a new list on each call naming the eight bindable scalar columns; the key Quote and
    ''' the navigation properties are not included.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        Dim oProperties As New List(Of String)
        oProperties.Add("Opportunity")
        oProperties.Add("CreateDate")
        oProperties.Add("UserNeed")
        oProperties.Add("ProposedSolution")
        oProperties.Add("DiscountPercentage")
        oProperties.Add("DiscountValue")
        oProperties.Add("InvoiceID")
        oProperties.Add("ValidTo")
        Return oProperties
    End Function

    ''' <summary>
    ''' Matches case-insensitively through ToLower, so "InvoiceID" and "invoiceid" both give
    ''' tblDLInvoice. Any other name, including "Quote", returns Nothing. The argument must not be
    ''' Nothing, since ToLower is called on it.
    ''' </summary>
    Public Function GetParentEntityType(ByVal ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
        Select Case ForeignKeyPropertyName.ToLower()
            Case "invoiceid"
                Return GetType(tblDLInvoice)
            Case "opportunity"
                Return GetType(tblOpportunity)
        End Select
        Return Nothing
    End Function

    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return "tblQuotes"
    End Function


	''' <summary>
	''' Only a runtime type exactly equal to tblQuoteLine matches, because Select Case compares Type
	''' objects for equality. Adding it goes through the collection, so FixuptblQuoteLines links the
	''' line back to this quote. Any other type leaves everything unchanged and returns False.
	''' </summary>
	Public Function AddEntityToCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
		Dim oType As Type

		oType = Entity.GetType()
		Select Case oType
			Case GetType(tblQuoteLine)
				tblQuoteLines.Add(DirectCast(Entity, tblQuoteLine))
				Return True
			Case Else
				Return False
		End Select
	End Function

	''' <summary>
	''' Returns True for any tblQuoteLine, even one that was not in the collection, because the
	''' result of Remove is ignored.
	''' </summary>
	Public Function RemoveEntityFromCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
		Dim oType As Type

		oType = Entity.GetType()
		Select Case oType
			Case GetType(tblQuoteLine)
				tblQuoteLines.Remove(DirectCast(Entity, tblQuoteLine))
				Return True
			Case Else
				Return False
		End Select
	End Function

	''' <summary>
	''' Makes a deep copy by writing to memory and reading back. Because navigation properties and
	''' ChangeTracker are data members, the copy carries the reachable graph and tracker state, and
	''' OnDeserializedMethod leaves the copy with tracking enabled.
	''' </summary>
	Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
		Dim serializer As New Runtime.Serialization.DataContractSerializer(GetType(tblQuote))
		Using ms As New IO.MemoryStream
			serializer.WriteObject(ms, Me)
			' Rewinds to the start; without this, ReadObject would begin at the end of the written
			' data.
			ms.Position = 0
			Return CType(serializer.ReadObject(ms), tblQuote)
		End Using
	End Function

    ''' <summary>
    ''' Reference to the entity key for this entity.
    ''' </summary>
    <DataMemberAttribute()> _
    Public Property Quote() As System.Guid
        Get
            Return _quote
        End Get
        Set(ByVal value As System.Guid)
            If Not Object.Equals(_quote, value) Then
                ' A key change is allowed only while tracking is off or the entity is still Added;
                ' unlike the other setters, no original value is recorded.
                If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                    Throw New InvalidOperationException("The property 'Quote' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                _quote = value
                OnPropertyChanged("Quote")
            End If
        End Set
    End Property
    Private _quote As System.Guid

    ''' <summary>
    ''' Reference to the Opportunity identifier.
    ''' </summary>
    <DataMemberAttribute()> _
    Public Property Opportunity() As System.Guid
        Get
            Return _opportunity
        End Get
        Set(ByVal value As System.Guid)
            If Not Object.Equals(_opportunity, value) Then
                ' Records the old value before it is overwritten, so the tracker sees the value
                ' the record held before this edit.
                ChangeTracker.RecordOriginalValue("Opportunity", _opportunity)
                ' If the loaded opportunity's key differs from the new value, the reference is
                ' dropped, so the Guid and the object never disagree; dropping it runs
                ' FixuptblOpportunity, which removes this quote from that opportunity's tblQuotes.
                ' The check is skipped during deserialization because the parent may not be set
                ' yet.
                If (Not IsDeserializing) Then
                    If (Me.tblOpportunity IsNot Nothing AndAlso Not Object.Equals(Me.tblOpportunity.Opportunity, value)) Then
                        Me.tblOpportunity = Nothing
                    End If
                End If
                _opportunity = value
                OnPropertyChanged("Opportunity")
            End If
        End Set
    End Property
    Private _opportunity As System.Guid

    ''' <summary>
    ''' Reference to the create date of the record.
    ''' </summary>
    <DataMemberAttribute()> _
    Public Property CreateDate() As Date
        Get
            Return _createDate
        End Get
        Set(ByVal value As Date)
            If Not Object.Equals(_createDate, value) Then
                ChangeTracker.RecordOriginalValue("CreateDate", _createDate)
                _createDate = value
                OnPropertyChanged("CreateDate")
            End If
        End Set
    End Property
    Private _createDate As Date

    ''' <summary>
    ''' Reference to the core requirement from the user.
    ''' </summary>
    <DataMemberAttribute()> _
    Public Property UserNeed() As String
        Get
            Return _userNeed
        End Get
        Set(ByVal value As String)
            If Not Object.Equals(_userNeed, value) Then
                ChangeTracker.RecordOriginalValue("UserNeed", _userNeed)
                _userNeed = value
                OnPropertyChanged("UserNeed")
            End If
        End Set
    End Property
    Private _userNeed As String

    ''' <summary>
    ''' Textual description of the proposed solution
    ''' </summary>
    <DataMemberAttribute()> _
    Public Property ProposedSolution() As String
        Get
            Return _proposedSolution
        End Get
        Set(ByVal value As String)
            If Not Object.Equals(_proposedSolution, value) Then
                ChangeTracker.RecordOriginalValue("ProposedSolution", _proposedSolution)
                _proposedSolution = value
                OnPropertyChanged("ProposedSolution")
            End If
        End Set
    End Property
    Private _proposedSolution As String

    ''' <summary>
    ''' Percentage discount granted to the client
    ''' </summary>
    <DataMemberAttribute()> _
    Public Property DiscountPercentage() As Single
        Get
            Return _discountPercentage
        End Get
        Set(ByVal value As Single)
            ' Object.Equals uses Single.Equals, which treats NaN as equal to NaN, so assigning NaN
            ' over NaN does not mark the record Modified.
            If Not Object.Equals(_discountPercentage, value) Then
                ChangeTracker.RecordOriginalValue("DiscountPercentage", _discountPercentage)
                _discountPercentage = value
                OnPropertyChanged("DiscountPercentage")
            End If
        End Set
    End Property
    Private _discountPercentage As Single

    ''' <summary>
    ''' Monetary discount applied to the total value.
    ''' </summary>
    <DataMemberAttribute()> _
    Public Property DiscountValue() As Decimal
        Get
            Return _discountValue
        End Get
        Set(ByVal value As Decimal)
            If Not Object.Equals(_discountValue, value) Then
                ChangeTracker.RecordOriginalValue("DiscountValue", _discountValue)
                _discountValue = value
                OnPropertyChanged("DiscountValue")
            End If
        End Set
    End Property
    Private _discountValue As Decimal

    ''' <summary>
    ''' Reference to the Invoice identifier.
    ''' </summary>
    <DataMemberAttribute()> _
    Public Property InvoiceID() As System.Nullable(Of System.Guid)
        Get
            Return _invoiceID
        End Get
        Set(ByVal value As System.Nullable(Of System.Guid))
            ' Boxing an empty Nullable gives Nothing, and Object.Equals(Nothing, Nothing) is True,
            ' so clearing an already empty InvoiceID is a no-op.
            If Not Object.Equals(_invoiceID, value) Then
                ChangeTracker.RecordOriginalValue("InvoiceID", _invoiceID)
                If (Not IsDeserializing) Then
                    ' The invoice key compared here is TransID, the same value FixuptblDLInvoice
                    ' copies into InvoiceID.
                    If (Me.tblDLInvoice IsNot Nothing AndAlso Not Object.Equals(Me.tblDLInvoice.TransID, value)) Then
                        Me.tblDLInvoice = Nothing
                    End If
                End If
                _invoiceID = value
                OnPropertyChanged("InvoiceID")
            End If
        End Set
    End Property
    Private _invoiceID As System.Nullable(Of System.Guid)

    ''' <summary>
    ''' Reference to the last valid date of the proposal
    ''' </summary>
    <DataMemberAttribute()> _
    Public Property ValidTo() As Date
        Get
            Return _validTo
        End Get
        Set(ByVal value As Date)
            If Not Object.Equals(_validTo, value) Then
                ChangeTracker.RecordOriginalValue("ValidTo", _validTo)
                _validTo = value
                OnPropertyChanged("ValidTo")
            End If
        End Set
    End Property
    Private _validTo As Date

	''' <summary>
    ''' Parent tblDLInvoice in a one-to-many relationship.
    ''' </summary>
    <DataMemberAttribute()> _
	Public Property tblDLInvoice() As tblDLInvoice
		Get
			Return _tblDLInvoice
		End Get
		Set(ByVal value As tblDLInvoice)
			' The field is assigned before the fixup runs, so the fixup reads the new parent from
			' the property and receives the old one as an argument. Assigning the same instance
			' again does nothing.
			If Not (_tblDLInvoice Is value) Then
				Dim oldValue As tblDLInvoice = _tblDLInvoice
				_tblDLInvoice = value
				FixuptblDLInvoice(oldValue)
				OnNavigationPropertyChanged("tblDLInvoice")
			End If
		End Set
	End Property
	Private _tblDLInvoice As tblDLInvoice

	''' <summary>
    ''' Parent tblOpportunity in a one-to-many relationship.
    ''' </summary>
    <DataMemberAttribute()> _
	Public Property tblOpportunity() As tblOpportunity
		Get
			Return _tblOpportunity
		End Get
		Set(ByVal value As tblOpportunity)
			If Not (_tblOpportunity Is value) Then
				Dim oldValue As tblOpportunity = _tblOpportunity
				_tblOpportunity = value
				FixuptblOpportunity(oldValue)
				OnNavigationPropertyChanged("tblOpportunity")
			End If
		End Set
	End Property
	Private _tblOpportunity As tblOpportunity

	''' <summary>
    ''' Child tblQuoteLines in a one-to-many relationship
    ''' </summary>
    <DataMemberAttribute()> _
	Public Property tblQuoteLines() As TrackableCollection(Of tblQuoteLine)
		Get
			' Creates the collection lazily and wires CollectionChanged, so lines added through
			' this getter are linked back by FixuptblQuoteLines.
			If _tblQuoteLines Is Nothing Then
				_tblQuoteLines = New TrackableCollection(Of tblQuoteLine)()
				AddHandler _tblQuoteLines.CollectionChanged, AddressOf FixuptblQuoteLines
			End If
			Return _tblQuoteLines
		End Get
		Set(ByVal value As TrackableCollection(Of tblQuoteLine))
			' Replacing the collection is refused while tracking is on. Otherwise the handler
			' moves from the old collection to the new one. Lines already inside the assigned
			' collection raise no CollectionChanged, so they are not fixed up.
			If Not Object.ReferenceEquals(_tblQuoteLines, value) Then
				If ChangeTracker.ChangeTrackingEnabled Then
					Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
				End If

				If _tblQuoteLines IsNot Nothing Then
					RemoveHandler _tblQuoteLines.CollectionChanged, AddressOf FixuptblQuoteLines
				End If
				_tblQuoteLines = value
				If _tblQuoteLines IsNot Nothing Then
					AddHandler _tblQuoteLines.CollectionChanged, AddressOf FixuptblQuoteLines
				End If
				OnNavigationPropertyChanged("tblQuoteLines")
			End If
		End Set
	End Property
	Private _tblQuoteLines As TrackableCollection(Of tblQuoteLine)


    ''' <summary>
    ''' Reading ChangeTracker here creates a tracker if none exists. Unchanged or any other state
    ''' becomes Modified, while Added and Deleted stay as they are, so a new record is still
    ''' inserted and a deleted one is still removed.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
        If (ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted) Then
            ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub
    ''' <summary>
    ''' Navigation changes notify listeners but leave State alone; their tracking happens in the
    ''' Fixup methods through OriginalValues.
    ''' </summary>
    Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub
    ''' <summary>
    ''' Private, but listeners still subscribe through the INotifyPropertyChanged interface.
    ''' </summary>
    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' NonSerialized covers formatter-based serialization only; the DataMember property below still
    ''' carries the tracker through the DataContractSerializer via its setter.
    ''' </summary>
    <NonSerialized()> _
    Private _changeTracker As ObjectChangeTracker
    <DataMember()> _
    Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            ' A tracker created on demand is wired at once, so a later move to Deleted clears the
            ' navigation properties.
            If _changeTracker Is Nothing Then
                _changeTracker = New ObjectChangeTracker()
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
        End Get
        Set(ByVal value As ObjectChangeTracker)
            ' Detaching from the old tracker first stops its later state changes from clearing
            ' this entity's relationships.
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
    ''' When the quote is being marked Deleted, it detaches from its invoice, its opportunity and
    ''' its lines before the state changes.
    ''' </summary>
    Private Sub HandleObjectStateChanging(ByVal sender As Object, ByVal e As ObjectStateChangingEventArgs)
        If (e.NewState = ObjectState.Deleted) Then
            ClearNavigationProperties()
        End If
    End Sub

    Private _isDeserializing As Boolean
    Protected Property IsDeserializing() As Boolean
        Get
            Return _isDeserializing
        End Get
        Private Set(ByVal value As Boolean)
            _isDeserializing = value
        End Set
    End Property

    ''' <summary>
    ''' Runs before any member is set, so the setters and Fixup methods skip relationship work while
    ''' the graph is partly built.
    ''' </summary>
    <OnDeserializing()> _
    Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
        IsDeserializing = True
    End Sub

    ''' <summary>
    ''' Runs after all members are set; every deserialized quote, Clone results included, comes back
    ''' with tracking enabled.
    ''' </summary>
    <OnDeserialized()> _
    Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
        IsDeserializing = False
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    ''' <summary>
    ''' Each parent assignment runs its Fixup, removing this quote from that parent's tblQuotes.
    ''' Clear goes through CollectionChanged, so lines are unlinked only as far as the collection
    ''' reports them in OldItems.
    ''' </summary>
    Protected Overridable Sub ClearNavigationProperties()
        tblDLInvoice = Nothing
        tblOpportunity = Nothing
        tblQuoteLines.Clear()
    End Sub

	
    ''' <summary>
    ''' skipKeys defaults to False, and no caller in this class passes True, so removing the invoice
    ''' here also clears InvoiceID.
    ''' </summary>
    Private Sub FixuptblDLInvoice(ByVal previousValue As tblDLInvoice, Optional ByVal skipKeys As Boolean = False)
        If IsDeserializing Then
            Return
        End If

		' The Contains checks make both steps idempotent, so a repeated fixup never removes twice
		' or adds a duplicate.
		If (Not previousValue Is Nothing AndAlso previousValue.tblQuotes.Contains(Me)) Then
			previousValue.tblQuotes.Remove(Me)
		End If

		If (Not Me.tblDLInvoice Is Nothing) Then
			If (Not Me.tblDLInvoice.tblQuotes.Contains(Me)) Then
				Me.tblDLInvoice.tblQuotes.Add(Me)
			End If
            ' The InvoiceID setter compares the new value with tblDLInvoice.TransID. Because they
            ' are now equal, it keeps the reference just assigned.
            InvoiceID = Me.tblDLInvoice.TransID
        ElseIf Not skipKeys Then
            InvoiceID = Nothing
		End If

        ' If the invoice being assigned is the recorded original, the entry is dropped, so a
        ' change from A to B and back to A leaves no pending change. Otherwise previousValue goes
        ' to RecordOriginalValue.
        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblDLInvoice") AndAlso ChangeTracker.OriginalValues("tblDLInvoice") Is Me.tblDLInvoice Then
                ChangeTracker.OriginalValues.Remove("tblDLInvoice")
            Else
                ChangeTracker.RecordOriginalValue("tblDLInvoice", previousValue)
            End If
            ' Starts tracking on a newly attached, untracked parent so its own edits are captured
            ' too.
            If Me.tblDLInvoice IsNot Nothing AndAlso Not Me.tblDLInvoice.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblDLInvoice.StartTracking()
            End If
        End If
	End Sub

	Private Sub FixuptblOpportunity(ByVal previousValue As tblOpportunity)
        If IsDeserializing Then
            Return
        End If

		If (Not previousValue Is Nothing AndAlso previousValue.tblQuotes.Contains(Me)) Then
			previousValue.tblQuotes.Remove(Me)
		End If

		' Unlike the invoice fixup, clearing tblOpportunity leaves the Opportunity Guid unchanged,
		' because that key is not nullable.
		If (Not Me.tblOpportunity Is Nothing) Then
			If (Not Me.tblOpportunity.tblQuotes.Contains(Me)) Then
				Me.tblOpportunity.tblQuotes.Add(Me)
			End If
            Opportunity = Me.tblOpportunity.Opportunity
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblOpportunity") AndAlso ChangeTracker.OriginalValues("tblOpportunity") Is Me.tblOpportunity Then
                ChangeTracker.OriginalValues.Remove("tblOpportunity")
            Else
                ChangeTracker.RecordOriginalValue("tblOpportunity", previousValue)
            End If
            If Me.tblOpportunity IsNot Nothing AndAlso Not Me.tblOpportunity.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblOpportunity.StartTracking()
            End If
        End If
	End Sub

	''' <summary>
	''' Setting tblQuote on an added line runs that line's FixuptblQuote. It finds itself already in
	''' this collection and does not add it again.
	''' </summary>
	Private Sub FixuptblQuoteLines(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If (Not e.NewItems Is Nothing) Then
			' Each item is cast to tblQuoteLine, which the typed collection guarantees.
			For Each newItem As tblQuoteLine In e.NewItems
				newItem.tblQuote = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not newItem.ChangeTracker.ChangeTrackingEnabled Then
                        newItem.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblQuoteLines", newItem)
                End If
			Next
		End If

        If (Not e.OldItems Is Nothing) Then
            For Each oldItem As tblQuoteLine In e.OldItems
                ' The back-reference is cleared only if it still points here, so a line already
                ' moved to another quote keeps its new parent.
                If Object.ReferenceEquals(oldItem.tblQuote, Me) Then
                    oldItem.tblQuote = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblQuoteLines", oldItem)
                End If
            Next
        End If
	End Sub

End Class

End Namespace
