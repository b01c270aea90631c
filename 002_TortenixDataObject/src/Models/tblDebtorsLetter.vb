' Represents one debtors letter row as a change-tracked entity that serializes through data
' contracts and keeps three foreign keys in step with three parent references. Scalar setters hand
' the old value to the ChangeTracker, and OnPropertyChanged then moves the state to Modified.
' Setting a parent reference runs a Fixup method, which moves this letter between the parents'
' tblDebtorsLetters collections and copies the parent's key into the matching foreign key. Setting
' a foreign key to a value that differs from the loaded parent's key drops that parent. During
' deserialization, fixups and reference clearing are skipped, and tracking is enabled afterwards.
' A move to the Deleted state detaches all three parents.
Option Explicit On
Option Strict On

Imports System.ComponentModel
Imports System.IO
Imports System.Runtime.Serialization

Namespace Models

   ''' <summary>
   ''' The KnownType attributes let DataContractSerializer accept the three parent types inside a
   ''' serialized graph. IsReference:=True writes each object once and refers back to it, so the
   ''' two-way links between a letter and its parents round-trip without endless recursion.
   ''' </summary>
   <KnownType(GetType(tblTransType))>
   <KnownType(GetType(tblDLInvoice))>
   <KnownType(GetType(tblBillingType))>
   <DataContract(IsReference:=True)>
   <Serializable()>
   Public Class tblDebtorsLetter
      Implements IObjectWithChangeTracker
      Implements INotifyPropertyChanged

      ''' <summary>
      ''' Primary key. Once tracking is on, it can change only while the state is Added. Assigning
      ''' the current value is a no-op and never throws.
      ''' </summary>
      <DataMember()>
      Public Property DebtorsLetter As System.Guid
         Get
            Return _debtorsLetter
         End Get
         Set(value As System.Guid)
            If Not Object.Equals(_debtorsLetter, value) Then
               If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                  Throw New InvalidOperationException("The property 'DebtorsLetter' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
               End If
               _debtorsLetter = value
               OnPropertyChanged("DebtorsLetter")
            End If
         End Set
      End Property
      Private _debtorsLetter As System.Guid

      <DataMember()>
      Public Property TransType As System.Int16
         Get
            Return _transType
         End Get
         Set(value As System.Int16)
            ' Before the new key is stored, a loaded tblTransType whose own TransType differs is
            ' dropped. That assignment runs FixuptblTransType, which removes this letter from that
            ' parent's collection. Example: with a parent keyed 3, assigning 5 clears the
            ' reference, while assigning 3 keeps it. The check is skipped while deserializing, so
            ' the order in which the serializer fills members cannot sever links.
            If Not Object.Equals(_transType, value) Then
               ChangeTracker.RecordOriginalValue("TransType", _transType)
               If Not IsDeserializing Then
                  If tblTransType IsNot Nothing AndAlso tblTransType.TransType <> value Then
                     tblTransType = Nothing
                  End If
               End If
               _transType = value
               OnPropertyChanged("TransType")
            End If
         End Set
      End Property
      Private _transType As System.Int16

      <DataMember()>
      Public Property TransID As System.Guid
         Get
            Return _transID
         End Get
         Set(value As System.Guid)
            ' Same clearing rule as TransType, compared against tblDLInvoice.TransID.
            If Not Object.Equals(_transID, value) Then
               ChangeTracker.RecordOriginalValue("TransID", _transID)
               If Not IsDeserializing Then
                  If tblDLInvoice IsNot Nothing AndAlso tblDLInvoice.TransID <> value Then
                     tblDLInvoice = Nothing
                  End If
               End If
               _transID = value
               OnPropertyChanged("TransID")
            End If
         End Set
      End Property
      Private _transID As System.Guid

      <DataMember()>
      Public Property TransLineNo As System.Int16
         Get
            Return _transLineNo
         End Get
         Set(value As System.Int16)
            ' Plain scalar: the old value goes to the tracker first, then OnPropertyChanged runs.
            If Not Object.Equals(_transLineNo, value) Then
               ChangeTracker.RecordOriginalValue("TransLineNo", _transLineNo)
               _transLineNo = value
               OnPropertyChanged("TransLineNo")
            End If
         End Set
      End Property
      Private _transLineNo As System.Int16

      <DataMember()>
      Public Property LetterNo As System.Int32
         Get
            Return _letterNo
         End Get
         Set(value As System.Int32)
            If Not Object.Equals(_letterNo, value) Then
               ChangeTracker.RecordOriginalValue("LetterNo", _letterNo)
               _letterNo = value
               OnPropertyChanged("LetterNo")
            End If
         End Set
      End Property
      Private _letterNo As System.Int32

      <DataMember()>
      Public Property Status As System.String
         Get
            Return _status
         End Get
         Set(value As System.String)
            ' Object.Equals compares strings by value and accepts Nothing on either side. Setting
            ' an equal string, or Nothing over Nothing, therefore records and raises nothing.
            If Not Object.Equals(_status, value) Then
               ChangeTracker.RecordOriginalValue("Status", _status)
               _status = value
               OnPropertyChanged("Status")
            End If
         End Set
      End Property
      Private _status As System.String

      <DataMember()>
      Public Property LetterDate As System.DateTime
         Get
            Return _letterDate
         End Get
         Set(value As System.DateTime)
            If Not Object.Equals(_letterDate, value) Then
               ChangeTracker.RecordOriginalValue("LetterDate", _letterDate)
               _letterDate = value
               OnPropertyChanged("LetterDate")
            End If
         End Set
      End Property
      Private _letterDate As System.DateTime

      <DataMember()>
      Public Property BillingType As System.Guid
         Get
            Return _billingType
         End Get
         Set(value As System.Guid)
            ' Same clearing rule as TransType, compared against tblBillingType.BillingType.
            If Not Object.Equals(_billingType, value) Then
               ChangeTracker.RecordOriginalValue("BillingType", _billingType)
               If Not IsDeserializing Then
                  If tblBillingType IsNot Nothing AndAlso tblBillingType.BillingType <> value Then
                     tblBillingType = Nothing
                  End If
               End If
               _billingType = value
               OnPropertyChanged("BillingType")
            End If
         End Set
      End Property
      Private _billingType As System.Guid

      <DataMember()>
      Public Property tblBillingType As tblBillingType
         Get
            Return _tblBillingType
         End Get
         Set(value As tblBillingType)
            ' The field is stored before the fixup runs, because FixuptblBillingType reads the new
            ' parent through the property and receives the old one only as previousValue.
            ' Navigation changes raise PropertyChanged but do not set Modified themselves; only a
            ' changed foreign key copied inside the fixup does.
            If Not ReferenceEquals(_tblBillingType, value) Then
               Dim previousValue As tblBillingType = _tblBillingType
               _tblBillingType = value
               FixuptblBillingType(previousValue)
               OnNavigationPropertyChanged("tblBillingType")
            End If
         End Set
      End Property
      Private _tblBillingType As tblBillingType

      <DataMember()>
      Public Property tblDLInvoice As tblDLInvoice
         Get
            Return _tblDLInvoice
         End Get
         Set(value As tblDLInvoice)
            If Not ReferenceEquals(_tblDLInvoice, value) Then
               Dim previousValue As tblDLInvoice = _tblDLInvoice
               _tblDLInvoice = value
               FixuptblDLInvoice(previousValue)
               OnNavigationPropertyChanged("tblDLInvoice")
            End If
         End Set
      End Property
      Private _tblDLInvoice As tblDLInvoice

      <DataMember()>
      Public Property tblTransType As tblTransType
         Get
            Return _tblTransType
         End Get
         Set(value As tblTransType)
            If Not ReferenceEquals(_tblTransType, value) Then
               Dim previousValue As tblTransType = _tblTransType
               _tblTransType = value
               FixuptblTransType(previousValue)
               OnNavigationPropertyChanged("tblTransType")
            End If
         End Set
      End Property
      Private _tblTransType As tblTransType

      ''' <summary>
      ''' Added and Deleted are kept as they are, and any other state becomes Modified. This happens
      ''' on every scalar or key change, whatever ChangeTrackingEnabled is.
      ''' </summary>
      Protected Overridable Sub OnPropertyChanged(propertyName As String)
         If ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted Then
            ChangeTracker.State = ObjectState.Modified
         End If
         RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
      End Sub

      Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
         RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
      End Sub

      Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged


      ''' <summary>
      ''' NonSerialized keeps the tracker out of binary serialization, while the DataMember property
      ''' below still carries it through DataContractSerializer.
      ''' </summary>
      <NonSerialized()>
      Private _changeTracker As ObjectChangeTracker

      <DataMember()>
      Public Property ChangeTracker As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
         Get
            If _changeTracker Is Nothing Then
               _changeTracker = New ObjectChangeTracker
               AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
         End Get
         Set
            If Not _changeTracker Is Nothing Then
               RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            _changeTracker = value
            If Not _changeTracker Is Nothing Then
               AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
         End Set
      End Property

      ''' <summary>
      ''' A move to Deleted detaches all three parents, which takes this letter out of their
      ''' collections.
      ''' </summary>
      Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
         If e.NewState = ObjectState.Deleted Then
            ClearNavigationProperties()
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
      Private _isDeserializing As Boolean

      ''' <summary>
      ''' Between these two callbacks, fixups and foreign-key clearing are bypassed. Afterwards
      ''' tracking is switched on, so a deserialized or cloned letter starts out tracked.
      ''' </summary>
      <OnDeserializing()>
      Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
         IsDeserializing = True
      End Sub

      <OnDeserialized()>
      Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
         IsDeserializing = False
         ChangeTracker.ChangeTrackingEnabled = True
      End Sub

      Protected Overridable Sub ClearNavigationProperties()
         tblBillingType = Nothing
         tblDLInvoice = Nothing
         tblTransType = Nothing
      End Sub

      ''' <summary>
      ''' Moves this letter from previousValue's tblDebtorsLetters to the new parent's collection,
      ''' then copies the parent key through the BillingType setter, which keeps the parent because
      ''' the keys now match. Setting the parent to Nothing removes the letter from the old parent's
      ''' collection but leaves BillingType unchanged.
      ''' </summary>
      Private Sub FixuptblBillingType(previousValue As tblBillingType)
         If IsDeserializing Then Return
         If previousValue IsNot Nothing AndAlso previousValue.tblDebtorsLetters.Contains(Me) Then
            previousValue.tblDebtorsLetters.Remove(Me)
         End If
         If tblBillingType IsNot Nothing Then
            If Not tblBillingType.tblDebtorsLetters.Contains(Me) Then
               tblBillingType.tblDebtorsLetters.Add(Me)
            End If
            BillingType = tblBillingType.BillingType
         End If
         ' When the parent is set back to the one recorded as original, that entry is removed, so
         ' switching A to B and back to A leaves no pending reference change. The new parent gets
         ' StartTracking if its own tracking is off.
         If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblBillingType") AndAlso ChangeTracker.OriginalValues("tblBillingType") Is tblBillingType Then
               ChangeTracker.OriginalValues.Remove("tblBillingType")
            Else
               ChangeTracker.RecordOriginalValue("tblBillingType", previousValue)
            End If
            If tblBillingType IsNot Nothing AndAlso Not tblBillingType.ChangeTracker.ChangeTrackingEnabled Then
               tblBillingType.StartTracking()
            End If
         End If
      End Sub

      ''' <summary>
      ''' Same steps as FixuptblBillingType, for the invoice parent and its TransID.
      ''' </summary>
      Private Sub FixuptblDLInvoice(previousValue As tblDLInvoice)
         If IsDeserializing Then Return
         If previousValue IsNot Nothing AndAlso previousValue.tblDebtorsLetters.Contains(Me) Then
            previousValue.tblDebtorsLetters.Remove(Me)
         End If
         If tblDLInvoice IsNot Nothing Then
            If Not tblDLInvoice.tblDebtorsLetters.Contains(Me) Then
               tblDLInvoice.tblDebtorsLetters.Add(Me)
            End If
            TransID = tblDLInvoice.TransID
         End If
         If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblDLInvoice") AndAlso ChangeTracker.OriginalValues("tblDLInvoice") Is tblDLInvoice Then
               ChangeTracker.OriginalValues.Remove("tblDLInvoice")
            Else
               ChangeTracker.RecordOriginalValue("tblDLInvoice", previousValue)
            End If
            If tblDLInvoice IsNot Nothing AndAlso Not tblDLInvoice.ChangeTracker.ChangeTrackingEnabled Then
               tblDLInvoice.StartTracking()
            End If
         End If
      End Sub

      ''' <summary>
      ''' Same steps again, for the transaction type parent and its TransType.
      ''' </summary>
      Private Sub FixuptblTransType(previousValue As tblTransType)
         If IsDeserializing Then Return
         If previousValue IsNot Nothing AndAlso previousValue.tblDebtorsLetters.Contains(Me) Then
            previousValue.tblDebtorsLetters.Remove(Me)
         End If
         If tblTransType IsNot Nothing Then
            If Not tblTransType.tblDebtorsLetters.Contains(Me) Then
               tblTransType.tblDebtorsLetters.Add(Me)
            End If
            TransType = tblTransType.TransType
         End If
         If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblTransType") AndAlso ChangeTracker.OriginalValues("tblTransType") Is tblTransType Then
               ChangeTracker.OriginalValues.Remove("tblTransType")
            Else
               ChangeTracker.RecordOriginalValue("tblTransType", previousValue)
            End If
            If tblTransType IsNot Nothing AndAlso Not tblTransType.ChangeTracker.ChangeTrackingEnabled Then
               tblTransType.StartTracking()
            End If
         End If
      End Sub

      ''' <summary>
      ''' Returns the key field directly, without creating a ChangeTracker.
      ''' </summary>
      Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
         Return Me._debtorsLetter
      End Function

      Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
         Return "Debtors Letter"
      End Function

      ''' <summary>
      ''' Lists the scalar columns offered for binding, leaving out the DebtorsLetter key and the
      ''' parent references. A new list is built on each call, so callers may change it.
      ''' </summary>
      Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
         Dim o As New List(Of String)

         o.Add("TransType")
         o.Add("TransID")
         o.Add("TransLineNo")
         o.Add("LetterNo")
         o.Add("Status")
         o.Add("LetterDate")
         o.Add("BillingType")

         Return o
      End Function

      ''' <summary>
      ''' Matching is case-insensitive through ToLower, so "TransID" and "TRANSID" both return
      ''' tblDLInvoice. Any other name returns Nothing, and a Nothing argument throws
      ''' NullReferenceException at ToLower.
      ''' </summary>
      Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
         Select Case ForeignKeyPropertyName.ToLower()
            Case "transid" : Return GetType(tblDLInvoice)
            Case "transtype" : Return GetType(tblTransType)
            Case "billingtype" : Return GetType(tblBillingType)
         End Select

         Return Nothing
      End Function

      Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
         Return "tblDebtorsLetters"
      End Function

      ''' <summary>
      ''' Returns False for every entity, since this type holds no child collection.
      ''' RemoveEntityFromCollection below does the same.
      ''' </summary>
      Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
         Dim o = Entity.GetType

         Return False
      End Function
      Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
         Dim o = Entity.GetType

         Return False
      End Function

      ''' <summary>
      ''' Makes a deep copy by a DataContractSerializer round trip through memory. Everything
      ''' reachable through DataMember properties is copied, including loaded parents. Position is
      ''' reset to 0 so ReadObject starts at the written data, and the copy comes back tracked via
      ''' OnDeserializedMethod.
      ''' </summary>
      Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
         Dim ds As New DataContractSerializer(GetType(tblDebtorsLetter))

         Using memoryStream As New MemoryStream
            ds.WriteObject(memoryStream, Me)
            memoryStream.Position = 0

            Return CType(ds.ReadObject(memoryStream), tblDebtorsLetter)
         End Using
      End Function
   End Class

End Namespace
