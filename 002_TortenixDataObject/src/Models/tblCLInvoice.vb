' Holds one invoice record as a self-tracking entity: a Guid key, scalar fields, a collection of
' invoice lines and a reference to a parent creditor. Scalar setters store the old value in
' ChangeTracker and move the state to Modified. Navigation setters and the collection's
' CollectionChanged handler run fixup methods that keep both ends of each relationship matched.
' While a serializer is filling the object, the IsDeserializing flag stops that fixup. Once
' deserialization ends, tracking is switched on, and Clone uses the same data-contract round trip
' to copy the whole graph.
Imports System
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Collections.Specialized
Imports System.Runtime.Serialization
Imports System.IO
Imports System.Xml.Serialization

Namespace Models
''' <summary>
''' IsReference:=true makes the serializer keep object identity, so the cycles between invoice,
''' lines and creditor survive serialization; KnownType lets those related types appear in the
''' graph.
''' </summary>
<Serializable()> _
<DataContractAttribute(IsReference:=true)> _
<KnownType(GetType(tblCLInvoiceLine))> _
<KnownType(GetType(tblCreditor))> _
Public Class tblCLInvoice
    Implements IObjectWithChangeTracker, INotifyPropertyChanged

    ''' <summary>
    ''' Each default is assigned through its property, so setter logic runs and the change tracker
    ''' is created lazily; TransDate keeps the DateTime default.
    ''' </summary>
    Public Sub New()
        TransID = Guid.NewGuid()
        TransValue = 0
        Status = ""
        Creditor = Guid.Empty
        CreditorRef = ""
    End Sub

    ''' <summary>
    ''' Returns the backing field, so it always equals TransID.
    ''' </summary>
    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
        Return _transID
    End Function

    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return "CL Invoice"
    End Function

    ''' <summary>
    ''' Lists the scalar fields only; the TransID key and both navigation properties are left out.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        Dim properties As New List(Of String)
        properties.Add("TransDate")
        properties.Add("TransValue")
        properties.Add("Status")
        properties.Add("Creditor")
        properties.Add("CreditorRef")
        Return properties
    End Function

    ''' <summary>
    ''' The match ignores case through ToLower, so "Creditor" and "CREDITOR" both give tblCreditor;
    ''' any other name gives Nothing.
    ''' </summary>
    Public Function GetParentEntityType(ByVal ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
        Select Case ForeignKeyPropertyName.ToLower()
            Case "creditor"
                Return GetType(tblCreditor)
        End Select
        Return Nothing
    End Function

    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return "tblCLInvoices"
    End Function

    ''' <summary>
    ''' The type check is exact, so a subclass of tblCLInvoiceLine returns False. Adding through the
    ''' property raises CollectionChanged, which runs FixuptblCLInvoiceLines.
    ''' </summary>
    Public Function AddEntityToCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
        Dim entityType As Type = Entity.GetType()
        If entityType Is GetType(tblCLInvoiceLine) Then
            tblCLInvoiceLines.Add(CType(Entity, tblCLInvoiceLine))
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' The result depends only on the type, so it is True even when the line was not in the
    ''' collection.
    ''' </summary>
    Public Function RemoveEntityFromCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        Dim entityType As Type = Entity.GetType()
        If entityType Is GetType(tblCLInvoiceLine) Then
            tblCLInvoiceLines.Remove(CType(Entity, tblCLInvoiceLine))
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Makes a deep copy by serializing to memory and reading it back; resetting Position is needed
    ''' so ReadObject starts at the beginning. The copy also gets copies of reachable lines and the
    ''' creditor, with tracking enabled by OnDeserializedMethod.
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        Dim serializer As New DataContractSerializer(GetType(tblCLInvoice))
        Using stream As New MemoryStream()
            serializer.WriteObject(stream, Me)
            stream.Position = 0
            Return CType(serializer.ReadObject(stream), tblCLInvoice)
        End Using
    End Function
    
    #Region "Primitive Properties"
    
    <DataMemberAttribute()> _
    Public Property TransID As Global.System.Guid
        Get
            Return _transID
        End Get
        Set
            ' The key may only change while tracking is off or the entity is Added; writing the
            ' same value does nothing.
            If (Not Object.Equals(_transID, value)) Then
                If ((ChangeTracker.ChangeTrackingEnabled AndAlso (ChangeTracker.State <> ObjectState.Added))) Then
                    Throw New InvalidOperationException("The property 'TransID' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                _transID = value
                OnPropertyChanged("TransID")
            End If
        End Set
    End Property
    Private _transID As Global.System.Guid
    
    <DataMemberAttribute()> _
    Public Property TransDate As Global.System.DateTime
        Get
            Return _transDate
        End Get
        Set
            ' An equal value returns early, so no original value is recorded and the state stays
            ' unchanged.
            If (Not Object.Equals(_transDate, value)) Then
                ChangeTracker.RecordOriginalValue("TransDate", _transDate)
                _transDate = value
                OnPropertyChanged("TransDate")
            End If
        End Set
    End Property
    Private _transDate As Global.System.DateTime
    
    <DataMemberAttribute()> _
    Public Property TransValue As Decimal
        Get
            Return _transValue
        End Get
        Set
            If (Not Object.Equals(_transValue, value)) Then
                ChangeTracker.RecordOriginalValue("TransValue", _transValue)
                _transValue = value
                OnPropertyChanged("TransValue")
            End If
        End Set
    End Property
    Private _transValue As Decimal
    
    <DataMemberAttribute()> _
    Public Property Status As Global.System.String
        Get
            Return _status
        End Get
        Set
            If (Not Object.Equals(_status, value)) Then
                ChangeTracker.RecordOriginalValue("Status", _status)
                _status = value
                OnPropertyChanged("Status")
            End If
        End Set
    End Property
    Private _status As Global.System.String
    
    <DataMemberAttribute()> _
    Public Property Creditor As Global.System.Guid
        Get
            Return _creditor
        End Get
        Set
            If (Not Object.Equals(_creditor, value)) Then
                ChangeTracker.RecordOriginalValue("Creditor", _creditor)
                ' If the new key no longer matches the loaded creditor, that reference is dropped.
                ' Example: tblCreditor.Creditor is A and Creditor is set to B, so tblCreditor
                ' becomes Nothing and FixuptblCreditor removes this invoice from A's
                ' tblCLInvoices. This is skipped during deserialization, so member order does not
                ' matter.
                If Not IsDeserializing AndAlso Me.tblCreditor IsNot Nothing AndAlso Not Object.Equals(Me.tblCreditor.Creditor, value) Then
                    Me.tblCreditor = Nothing
                End If
                _creditor = value
                OnPropertyChanged("Creditor")
            End If
        End Set
    End Property
    Private _creditor As Global.System.Guid
    
    <DataMemberAttribute()> _
    Public Property CreditorRef As Global.System.String
        Get
            Return _creditorRef
        End Get
        Set
            If (Not Object.Equals(_creditorRef, value)) Then
                ChangeTracker.RecordOriginalValue("CreditorRef", _creditorRef)
                _creditorRef = value
                OnPropertyChanged("CreditorRef")
            End If
        End Set
    End Property
    Private _creditorRef As Global.System.String
    
    #End Region
    #Region "Navigation Properties"
    
    <DataMemberAttribute()> _
    Public Property tblCLInvoiceLines As TrackableCollection(Of tblCLInvoiceLine)
        Get
            ' Created on first read and wired to the fixup handler, so every add or remove goes
            ' through FixuptblCLInvoiceLines.
            If _tblCLInvoiceLines Is Nothing Then
                _tblCLInvoiceLines = New TrackableCollection(Of tblCLInvoiceLine)()
                AddHandler _tblCLInvoiceLines.CollectionChanged, AddressOf FixuptblCLInvoiceLines
            End If
            Return _tblCLInvoiceLines
        End Get
        Set
            ' Replacing the whole collection is allowed only while tracking is off; the handler
            ' moves from the old collection to the new one, but items already in the new
            ' collection get no fixup.
            If Not ReferenceEquals(_tblCLInvoiceLines, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblCLInvoiceLines IsNot Nothing Then
                    RemoveHandler _tblCLInvoiceLines.CollectionChanged, AddressOf FixuptblCLInvoiceLines
                End If
                _tblCLInvoiceLines = value
                If _tblCLInvoiceLines IsNot Nothing Then
                    AddHandler _tblCLInvoiceLines.CollectionChanged, AddressOf FixuptblCLInvoiceLines
                End If
                OnNavigationPropertyChanged("tblCLInvoiceLines")
            End If
        End Set
    End Property
    Private _tblCLInvoiceLines As TrackableCollection(Of tblCLInvoiceLine)
    
    <DataMemberAttribute()> _
    Public Property tblCreditor As tblCreditor
        Get
            Return _tblCreditor
        End Get
        Set
            ' Compares by reference; the old value is kept so the fixup can detach this invoice
            ' from the previous creditor.
            If Not (_tblCreditor Is value) Then
                Dim previousValue As tblCreditor = _tblCreditor
                _tblCreditor = value
                FixuptblCreditor(previousValue)
                OnNavigationPropertyChanged("tblCreditor")
            End If
        End Set
    End Property
    Private _tblCreditor As tblCreditor
    
    #End Region
    #Region "ChangeTracking"
    
    ''' <summary>
    ''' Unchanged becomes Modified, while Added and Deleted stay as they are, so a new or deleted
    ''' record is not turned into an update.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
        If ((ChangeTracker.State <> ObjectState.Added) _
                    AndAlso (ChangeTracker.State <> ObjectState.Deleted)) Then
            ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub
    
    ''' <summary>
    ''' Navigation changes leave the state alone; the fixup methods record relationship changes
    ''' instead.
    ''' </summary>
    Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    
    ''' <summary>
    ''' Created lazily; the setter moves the ObjectStateChanging handler so only the current tracker
    ''' drives ClearNavigationProperties.
    ''' </summary>
    <DataMemberAttribute()> _
    Public Property ChangeTracker As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            If (_changeTracker Is Nothing) Then
                _changeTracker = New ObjectChangeTracker()
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
        End Get
        Set
            If (_changeTracker IsNot Nothing) Then
                RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            _changeTracker = value
            If (_changeTracker IsNot Nothing) Then
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
        End Set
    End Property
    ''' <summary>
    ''' NonSerialized excludes the field from field-based serialization, while the DataMember
    ''' property carries the tracker for data-contract serialization.
    ''' </summary>
    <NonSerialized()> _
    Private _changeTracker As ObjectChangeTracker
    
    ''' <summary>
    ''' When the state turns Deleted, the entity's links to lines and creditor are cleared before
    ''' the state changes.
    ''' </summary>
    Private Sub HandleObjectStateChanging(ByVal sender As Object, ByVal e As ObjectStateChangingEventArgs)
        If (e.NewState = ObjectState.Deleted) Then
            ClearNavigationProperties()
        End If
    End Sub
    
    Protected Property IsDeserializing As Boolean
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
    
    ''' <summary>
    ''' Both clears go through the collection and the tblCreditor setter, so the usual fixups run on
    ''' the other side.
    ''' </summary>
    Protected Overridable Sub ClearNavigationProperties()
        tblCLInvoiceLines.Clear()
        Me.tblCreditor = Nothing
    End Sub
    
    #End Region

    #Region "Parent Entity"
    
    ''' <summary>
    ''' Removes this invoice from the old creditor's collection, adds it to the new one and copies
    ''' the creditor key into Creditor. Because that key matches tblCreditor.Creditor, the Creditor
    ''' setter keeps the reference.
    ''' </summary>
    Private Sub FixuptblCreditor(ByVal previousValue As tblCreditor)
        If IsDeserializing Then
            Return
        End If
        If (previousValue IsNot Nothing) Then
            If (previousValue.tblCLInvoices.Contains(Me)) Then
                previousValue.tblCLInvoices.Remove(Me)
            End If
        End If
        If (Me.tblCreditor IsNot Nothing) Then
            If (Not Me.tblCreditor.tblCLInvoices.Contains(Me)) Then
                Me.tblCreditor.tblCLInvoices.Add(Me)
            End If
            Creditor = Me.tblCreditor.Creditor
        End If
        ' Setting X to Y records X as the original; setting it back to X finds X stored and
        ' removes the entry, so a round trip leaves no change recorded.
        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblCreditor") _
                        AndAlso (ChangeTracker.OriginalValues("tblCreditor") Is Me.tblCreditor) Then
                ChangeTracker.OriginalValues.Remove("tblCreditor")
            Else
                ChangeTracker.RecordOriginalValue("tblCreditor", previousValue)
            End If
            ' A newly attached creditor starts tracking too, so its side of the relationship is
            ' recorded as well.
            If ((Me.tblCreditor IsNot Nothing) _
                        AndAlso Not Me.tblCreditor.ChangeTracker.ChangeTrackingEnabled) Then
                Me.tblCreditor.StartTracking()
            End If
        End If
    End Sub
    
    #End Region
    
    #Region "Collection Fixup"
    
    ''' <summary>
    ''' For added lines, sets the line's back-reference to this invoice, starts tracking on the line
    ''' if needed and records the addition.
    ''' </summary>
    Private Sub FixuptblCLInvoiceLines(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If
        If (e.NewItems IsNot Nothing) Then
            For Each item As tblCLInvoiceLine In e.NewItems
                item.tblCLInvoice = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblCLInvoiceLines", item)
                End If
            Next
        End If
        If (e.OldItems IsNot Nothing) Then
            For Each item As tblCLInvoiceLine In e.OldItems
                ' The back-reference is cleared only if it still points here, so a line already
                ' moved to another invoice keeps its new owner.
                If ReferenceEquals(item.tblCLInvoice, Me) Then
                    item.tblCLInvoice = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblCLInvoiceLines", item)
                End If
            Next
        End If
    End Sub
    
    #End Region

End Class
End Namespace
