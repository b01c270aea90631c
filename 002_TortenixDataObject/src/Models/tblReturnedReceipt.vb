' Represents a returned receipt as a serializable, self-tracking entity linked to one bank and one
' debtor. Scalar setters record old values in the ChangeTracker and mark the object Modified. The
' Bank and Debtor Guids act as foreign keys that must match the keys of the tblBank and tblDebtor
' references. Fixup methods keep those references and the parents' tblReturnedReceipts collections
' in step, serialization callbacks suspend them while a graph is rebuilt, and a switch to Deleted
' clears both references.
Imports System.Runtime.Serialization
Imports System.Xml.Serialization
Imports System.Collections.Generic
Imports System.ComponentModel
Imports Tortenix.Manager.DataObject
Namespace Models
<Serializable()>
<DataContract(IsReference:=True)>
<KnownType(GetType(tblBank))>
<KnownType(GetType(tblDebtor))>
Public Class tblReturnedReceipt
    Implements IObjectWithChangeTracker, INotifyPropertyChanged

    #Region "Primitive Properties"
    ''' <summary>
    ''' Returns TransID through its backing field; the constructor gives each new receipt a fresh
    ''' Guid.
    ''' </summary>
    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
        Return Me._transID
    End Function
    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return "Returned Receipt"
    End Function
    ''' <summary>
    ''' Lists the five editable columns on each call; the key TransID is not among them.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        Dim lstProperties As New List(Of String)
        lstProperties.Add("TransDate")
        lstProperties.Add("TransValue")
        lstProperties.Add("Narrative")
        lstProperties.Add("Bank")
        lstProperties.Add("Debtor")
        
        Return lstProperties
    End Function
    ''' <summary>
    ''' Lowers the name before matching, so "Bank" and "BANK" both give tblBank; the foreign keys
    ''' here have no ID suffix, and any other name returns Nothing. The argument must not be
    ''' Nothing, since ToLower is called on it.
    ''' </summary>
    Public Function GetParentEntityType(ByVal ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
        Select Case ForeignKeyPropertyName.ToLower
            Case "bank"
                Return GetType(tblBank)
            Case "debtor"
                Return GetType(tblDebtor)
        End Select
        Return Nothing
    End Function
    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return "tblReturnedReceipts"
    End Function
    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
        Dim entityType As Type = Entity.GetType()
        
        Return False
    End Function
    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        Dim entityType As Type = Entity.GetType()
        
        Return False
    End Function
    ''' <summary>
    ''' Deep-copies through a DataContractSerializer round trip in memory. The bank, debtor and
    ''' tracker are data members and travel with the copy, and the KnownType attributes let the
    ''' serializer handle the related types. The deserialization callbacks leave the copy with
    ''' tracking enabled.
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        Dim tmp__serializer As New DataContractSerializer(GetType(tblReturnedReceipt))
        Using tmp__ms As New IO.MemoryStream()
            tmp__serializer.WriteObject(tmp__ms, Me)
            tmp__ms.Position = 0
            Return DirectCast(tmp__serializer.ReadObject(tmp__ms), tblReturnedReceipt)
        End Using
    End Function
    <DataMember()> _
    Public Property [TransID] As Guid
        Get
            Return _transID
        End Get
        Set(value As Guid)
            If Not Object.Equals(_transID, value) Then
                ' Key changes are refused once tracking is on, unless the object is still Added.
                If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                    Throw New InvalidOperationException("The property 'TransID' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                _transID = value
                OnPropertyChanged("TransID")
            End If
        End Set
    End Property
    Private _transID As Guid

    <DataMember()> _
    Public Property [TransDate] As Date
        Get
            Return _transDate
        End Get
        Set(value As Date)
            ' TransDate is not set in the constructor, so a new receipt starts at the minimum Date
            ' value.
            If Not Object.Equals(_transDate, value) Then
                ChangeTracker.RecordOriginalValue("TransDate", _transDate)
                _transDate = value
                OnPropertyChanged("TransDate")
            End If
        End Set
    End Property
    Private _transDate As Date

    <DataMember()> _
    Public Property [TransValue] As Decimal
        Get
            Return _transValue
        End Get
        Set(value As Decimal)
            If Not Object.Equals(_transValue, value) Then
                ChangeTracker.RecordOriginalValue("TransValue", _transValue)
                _transValue = value
                OnPropertyChanged("TransValue")
            End If
        End Set
    End Property
    Private _transValue As Decimal

    <DataMember()> _
    Public Property [Narrative] As String
        Get
            Return _narrative
        End Get
        Set(value As String)
            If Not Object.Equals(_narrative, value) Then
                ChangeTracker.RecordOriginalValue("Narrative", _narrative)
                _narrative = value
                OnPropertyChanged("Narrative")
            End If
        End Set
    End Property
    Private _narrative As String

    <DataMember()> _
    Public Property [Bank] As Guid
        Get
            Return _bank
        End Get
        Set(value As Guid)
            If Not Object.Equals(_bank, value) Then
                ChangeTracker.RecordOriginalValue("Bank", _bank)
                If Not IsDeserializing Then
                    ' The bank reference is dropped only when it is loaded and its key differs
                    ' from the new Bank value, and assigning Nothing runs FixuptblBank to take
                    ' this receipt out of that bank's collection. When FixuptblBank writes the
                    ' bank's own key here, the keys match and the reference stays.
                    If (Me.tblBank IsNot Nothing AndAlso Not Object.Equals(Me.tblBank.Bank, value)) Then
                        Me.tblBank = Nothing
                    End If
                End If
                _bank = value
                OnPropertyChanged("Bank")
            End If
        End Set
    End Property
    Private _bank As Guid

    <DataMember()> _
    Public Property [Debtor] As Guid
        Get
            Return _debtor
        End Get
        Set(value As Guid)
            If Not Object.Equals(_debtor, value) Then
                ChangeTracker.RecordOriginalValue("Debtor", _debtor)
                If Not IsDeserializing Then
                    ' Applies the same rule to the debtor: a loaded debtor whose Debtor key
                    ' differs is detached.
                    If (Me.tblDebtor IsNot Nothing AndAlso Not Object.Equals(Me.tblDebtor.Debtor, value)) Then
                        Me.tblDebtor = Nothing
                    End If
                End If
                _debtor = value
                OnPropertyChanged("Debtor")
            End If
        End Set
    End Property
    Private _debtor As Guid




    #End Region
    #Region "Navigation Properties"

    <DataMember()>
    Public Property tblBank As tblBank
        Get
            Return _tblBank
        End Get
        Set(value As tblBank)
            ' Compares by reference, so a different instance with the same key still triggers the
            ' fixup and the notification.
            If Not ReferenceEquals(_tblBank, value) Then
                Dim previousValue As tblBank = _tblBank
                ' The field must hold the new bank before FixuptblBank runs, because the fixup
                ' reads Me.tblBank and the Bank setter compares against it.
                _tblBank = value
                FixuptblBank(previousValue)
                OnNavigationPropertyChanged("tblBank")
            End If
        End Set
    End Property
    Private _tblBank As tblBank

    <DataMember()>
    Public Property tblDebtor As tblDebtor
        Get
            Return _tblDebtor
        End Get
        Set(value As tblDebtor)
            If Not ReferenceEquals(_tblDebtor, value) Then
                Dim previousValue As tblDebtor = _tblDebtor
                _tblDebtor = value
                FixuptblDebtor(previousValue)
                OnNavigationPropertyChanged("tblDebtor")
            End If
        End Set
    End Property
    Private _tblDebtor As tblDebtor

    #End Region
    ''' <summary>
    ''' Defaults go through the setters. TransValue, Bank and Debtor receive the values their fields
    ''' already hold, so those setters return at the equality check and record nothing.
    ''' </summary>
    Public Sub New()
        Me.TransID = System.Guid.NewGuid
        Me.TransValue = 0
        Me.Narrative = ""
        Me.Bank = New System.Guid()
        Me.Debtor = New System.Guid()
        
    End Sub

    ''' <summary>
    ''' Called by each tracked scalar setter after the field is stored: states other than Added and
    ''' Deleted become Modified, then listeners are notified with the property name.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(propertyName As String)
        If (ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted) Then
            ChangeTracker.State = ObjectState.Modified
        End If

        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Used for tblBank and tblDebtor and only notifies; the object state changes only if the
    ''' fixup's foreign-key assignment actually alters Bank or Debtor.
    ''' </summary>
    Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub
    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    <DataMember>
    Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            ' Created on first read, so setters and fixups can always use it; the deletion handler
            ' is attached here as well as in the setter.
            If _changeTracker Is Nothing Then
                _changeTracker = New ObjectChangeTracker()
                ' Subscribe to the ChangeTracker's ObjectStateChanging event 
                ' so that the navigation properties can be cleared out 
                ' when the object is marked for deletion. If the navigation properties
                ' aren't cleared out, then the cascading deletes performed in the database
                ' will put the context in an inconsistent state since the related objects
                ' are still being tracked by the context.
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
        End Get
        Set(value As ObjectChangeTracker)
            ' Unsubscribing from the tracker being replaced stops it from clearing this receipt's
            ' references later.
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
    ''' On Deleted, ClearNavigationProperties sets both references to Nothing, and each fixup
    ''' removes this receipt from its parent's collection.
    ''' </summary>
    Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
        If (e.NewState = ObjectState.Deleted) Then
            ClearNavigationProperties()
        End If
    End Sub
    
    ''' <summary>
    ''' Set only by the two serialization callbacks below. While it is True, foreign-key setters
    ''' keep their references and fixups return at once.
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

    <OnDeserializing()> _
    Public Sub OnDeserializingMethod(context As StreamingContext)
        IsDeserializing = True
    End Sub

    ''' <summary>
    ''' Once the graph is complete, fixups work again and tracking is turned on for the deserialized
    ''' object.
    ''' </summary>
    <OnDeserialized()> _
    Public Sub OnDeserializedMethod(context As StreamingContext)
        IsDeserializing = False
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub
    Protected Overridable Sub ClearNavigationProperties()
        Me.tblBank = Nothing
        Me.tblDebtor = Nothing
    End Sub

    ''' <summary>
    ''' Removes this receipt from the previous bank's collection, adds it once to the new bank's and
    ''' copies that bank's key into Bank. Bank is a non-nullable Guid, so clearing the reference
    ''' leaves its value unchanged.
    ''' </summary>
    Private Sub FixuptblBank(previousValue As tblBank)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblReturnedReceipts.Contains(Me) Then
            previousValue.tblReturnedReceipts.Remove(Me)
        End If

        If (Me.tblBank IsNot Nothing) Then
            If Not Me.tblBank.tblReturnedReceipts.Contains(Me) Then
                Me.tblBank.tblReturnedReceipts.Add(Me)
            End If

            Bank = Me.tblBank.Bank
        End If

        ' With tracking on, reassigning the original bank removes the tblBank entry as a reverted
        ' change; otherwise the previous bank is recorded as the original. For example, with
        ' original A, setting B records A, and setting A again drops the entry.
        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblBank") AndAlso ChangeTracker.OriginalValues("tblBank") Is Me.tblBank Then
                ChangeTracker.OriginalValues.Remove("tblBank")
            Else
                ChangeTracker.RecordOriginalValue("tblBank", previousValue)
            End If
            ' A newly attached bank that is not tracking is started, so its own edits are
            ' recorded.
            If (Me.tblBank IsNot Nothing AndAlso Not Me.tblBank.ChangeTracker.ChangeTrackingEnabled) Then
                Me.tblBank.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Follows the same steps as FixuptblBank for the debtor link; Debtor keeps its value when the
    ''' debtor reference is cleared.
    ''' </summary>
    Private Sub FixuptblDebtor(previousValue As tblDebtor)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblReturnedReceipts.Contains(Me) Then
            previousValue.tblReturnedReceipts.Remove(Me)
        End If

        If (Me.tblDebtor IsNot Nothing) Then
            If Not Me.tblDebtor.tblReturnedReceipts.Contains(Me) Then
                Me.tblDebtor.tblReturnedReceipts.Add(Me)
            End If

            ' Goes through the Debtor setter, which records the old key and marks the receipt
            ' Modified only if the key differs. Since _tblDebtor already holds this debtor, the
            ' setter does not clear it.
            Debtor = Me.tblDebtor.Debtor
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblDebtor") AndAlso ChangeTracker.OriginalValues("tblDebtor") Is Me.tblDebtor Then
                ChangeTracker.OriginalValues.Remove("tblDebtor")
            Else
                ChangeTracker.RecordOriginalValue("tblDebtor", previousValue)
            End If
            If (Me.tblDebtor IsNot Nothing AndAlso Not Me.tblDebtor.ChangeTracker.ChangeTrackingEnabled) Then
                Me.tblDebtor.StartTracking()
            End If
        End If
    End Sub


End Class
End Namespace
