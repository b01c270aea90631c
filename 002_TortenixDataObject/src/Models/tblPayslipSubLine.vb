' Represents a payslip sub-line: an AssignedValue booked to one tblLedgerCode and belonging to one
' tblPayslipLine. Each link is held both as a Guid foreign key and as a navigation reference.
' Scalar setters pass old values to the ObjectChangeTracker before calling OnPropertyChanged,
' which marks the entity Modified. Each navigation setter runs its own fixup, which moves this
' sub-line between the parents' tblPayslipSubLines collections, copies the parent key into the
' matching foreign key, and records or clears the original navigation. The fixups stand aside
' during deserialization, which ends by enabling tracking.
Option Strict Off
Imports System.ComponentModel
Imports System.Runtime.Serialization

Namespace Models


    <DataContract(IsReference:=True)>
    <[Serializable]()>
    <KnownType(GetType(tblLedgerCode))> _
    <KnownType(GetType(tblPayslipLine))> _
    Public Class tblPayslipSubLine
        Implements IObjectWithChangeTracker, INotifyPropertyChanged
        ''' <summary>
        ''' A plain auto-property: it is serialized but bypasses the change tracker and
        ''' PropertyChanged, and GetDataboundProperties does not list it.
        ''' </summary>
        <DataMember()> _
        Public Property InvoiceLineNo As Byte?
        Private _transLineSubLineID As System.Guid

        <DataMember()> _
        Public Property TransLineSubLineID As System.Guid
            Get
                Return _transLineSubLineID
            End Get
            Set(ByVal value As System.Guid)
                If (Not Object.Equals(_transLineSubLineID, value)) Then
                    ' Key guard: with tracking on, only an Added sub-line may take a new
                    ' TransLineSubLineID; in any other state the setter throws before the field
                    ' changes.
                    If (ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added) Then
                        Throw New InvalidOperationException("The property 'TransLineSubLineID' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    _transLineSubLineID = value
                    OnPropertyChanged("TransLineSubLineID")
                End If
            End Set
        End Property

    Public Sub New()
            ' Routed through the key setter, whose first ChangeTracker read creates the tracker
            ' and hooks the delete handler.
            TransLineSubLineID = Guid.NewGuid
            ' New Guid, 0 and Nothing all equal the fields' defaults, so the tracked setters see
            ' no change and record nothing.
            TransLineID = New Guid
            LedgerCodeId = New Guid
            AssignedValue = 0
            InvoiceLineNo = Nothing
    End Sub

    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
        Return _transLineSubLineID
    End Function

    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return "Payslip Sub Line"
    End Function

    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        Dim Results As New List(Of String)
        Results.Add("TransLineID")
        Results.Add("AssignedValue")
        Results.Add("LedgerCodeId")

        Return Results
    End Function

    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As System.Type Implements IObjectWithChangeTracker.GetParentEntityType
        ' Lower-casing makes the match case-blind: 'LedgerCodeId' gives tblLedgerCode,
        ' 'TransLineID' gives tblPayslipLine, and 'AssignedValue' gives Nothing.
        Select Case ForeignKeyPropertyName.ToLower
            Case "ledgercodeid"
                Return GetType(tblLedgerCode)
            Case "translineid"
                Return GetType(tblPayslipLine)
    
            Case Else : Return Nothing
        End Select
    End Function

    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return "tblPayslipSubLines"
    End Function

    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
        Dim Lookup1 As System.Type
        Lookup1 = Entity.GetType()

        Return False

    End Function

    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        Dim Lookup1 As System.Type
        Lookup1 = Entity.GetType()

        Return False
    End Function
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        ' Copies through a serialize-then-read round trip in memory, so both navigations come
        ' along, and the copy's deserialization callbacks leave its tracking enabled.
        Dim InstanceType As Type = GetType(tblPayslipSubLine)
        Dim Accessor As New Runtime.Serialization.DataContractSerializer(InstanceType)
        Using stream As New IO.MemoryStream()
            Accessor.WriteObject(stream, Me)
            stream.Position = 0
            Return CType(Accessor.ReadObject(stream), tblPayslipSubLine)
        End Using
    End Function

    Private _transLineID As System.Guid

    <DataMember()> _
    Public Property TransLineID() As System.Guid
        Get
            Return _transLineID
        End Get
        Set(ByVal value As System.Guid)
            If (Not Object.Equals(_transLineID, value)) Then
                ChangeTracker.RecordOriginalValue("TransLineID", _transLineID)
                ' When not deserializing, a loaded payslip line with a different key is detached,
                ' so the reference cannot point at a line other than TransLineID. During reading,
                ' the streamed reference is left alone.
                If (Not IsDeserializing) Then
                    If (Me.tblPayslipLine IsNot Nothing AndAlso Not Object.Equals(Me.tblPayslipLine.TransLineId, value)) Then
                        Me.tblPayslipLine = Nothing
                    End If
                End If
                _transLineID = value
                OnPropertyChanged("TransLineID")
            End If
        End Set
    End Property

    Private _assignedValue As Decimal

    <DataMember()> _
    Public Property AssignedValue() As Decimal
        Get
            Return _assignedValue
        End Get
        Set(ByVal value As Decimal)
            ' Decimal equality is numeric, so writing 1.50 over 1.5 counts as no change; a real
            ' change such as 10 to 12.5 passes 10 to RecordOriginalValue.
            If (Not Object.Equals(_assignedValue, value)) Then
                ChangeTracker.RecordOriginalValue("AssignedValue", _assignedValue)
                _assignedValue = value
                OnPropertyChanged("AssignedValue")
            End If
        End Set
    End Property

    Private _ledgerCodeId As System.Guid

    <DataMember()> _
    Public Property LedgerCodeId() As System.Guid
        Get
            Return _ledgerCodeId
        End Get
        Set(ByVal value As System.Guid)
            If (Not Object.Equals(_ledgerCodeId, value)) Then
                ChangeTracker.RecordOriginalValue("LedgerCodeId", _ledgerCodeId)
                ' The ledger link uses the same guard: a tblLedgerCode whose LedgerCodeId differs
                ' from the new value is set to Nothing, which runs FixuptblLedgerCode so the
                ' sub-line leaves that ledger code's collection.
                If (Not IsDeserializing) Then
                    If (Me.tblLedgerCode IsNot Nothing AndAlso Not Object.Equals(Me.tblLedgerCode.LedgerCodeId, value)) Then
                        Me.tblLedgerCode = Nothing
                    End If
                End If
                _ledgerCodeId = value
                OnPropertyChanged("LedgerCodeId")
            End If
        End Set
    End Property

    Private _tblLedgerCode As tblLedgerCode

    <DataMember()> _
    Public Property tblLedgerCode() As tblLedgerCode
        Get
            Return _tblLedgerCode
        End Get
        Set(ByVal value As tblLedgerCode)
            ' Swaps by reference, then hands the displaced ledger code to the fixup so both the
            ' old parent and the new one can be updated.
            If (Not ReferenceEquals(_tblLedgerCode, value)) Then
                Dim previousValue As tblLedgerCode = _tblLedgerCode
                _tblLedgerCode = value
                FixuptblLedgerCode(previousValue)
                OnNavigationPropertyChanged("tblLedgerCode")
            End If
        End Set
    End Property

    Private _tblPayslipLine As tblPayslipLine

    <DataMember()> _
    Public Property tblPayslipLine() As tblPayslipLine
        Get
            Return _tblPayslipLine
        End Get
        Set(ByVal value As tblPayslipLine)
            ' Same pattern for the payslip line: the field is stored first, then
            ' FixuptblPayslipLine compares the new parent with previousValue.
            If (Not ReferenceEquals(_tblPayslipLine, value)) Then
                Dim previousValue As tblPayslipLine = _tblPayslipLine
                _tblPayslipLine = value
                FixuptblPayslipLine(previousValue)
                OnNavigationPropertyChanged("tblPayslipLine")
            End If
        End Set
    End Property

        Protected Overridable Sub OnPropertyChanged(propertyName As String)
            ' A sub-line that is Added or Deleted keeps that state; any other state becomes
            ' Modified.
            If (ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted) Then
                ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        <NonSerialized()> _
        Private _changeTracker As ObjectChangeTracker

        <DataMember()> _
        Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get
                ' Built lazily so the getter never returns Nothing, and hooked so that a move to
                ' Deleted clears the navigations.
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

        Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
            ' Deletion detaches the sub-line from both parents through ClearNavigationProperties.
            If e.NewState = ObjectState.Deleted Then
                ClearNavigationProperties()
            End If
        End Sub


        Private _isDeserializing As Boolean

        Protected Property IsDeserializing As Boolean
            Get
                Return _isDeserializing
            End Get
            Private Set(value As Boolean)
                _isDeserializing = value
            End Set
        End Property

        <OnDeserializing>
        Public Sub OnDeserializingMethod(context As StreamingContext)
            IsDeserializing = True
        End Sub

        <OnDeserialized>
        Public Sub OnDeserializedMethod(context As StreamingContext)
            ' Cleared once all members are read, and tracking is then switched on for the new
            ' instance.
            IsDeserializing = False
            ChangeTracker.ChangeTrackingEnabled = True
        End Sub


        ' Entity with primary key.
        Protected Overridable Sub ClearNavigationProperties()
            ' Each assignment runs its fixup, which removes this sub-line from that parent's
            ' tblPayslipSubLines.
            Me.tblLedgerCode = Nothing
            Me.tblPayslipLine = Nothing
        End Sub

        Private Sub FixuptblLedgerCode(previousValue As tblLedgerCode)
            If IsDeserializing Then
                Return
            End If
            ' Unlinks from the previous ledger code only while its collection still holds this
            ' sub-line.
            If (previousValue IsNot Nothing AndAlso previousValue.tblPayslipSubLines.Contains(Me)) Then
                previousValue.tblPayslipSubLines.Remove(Me)
            End If
        ' Links to the new ledger code once, then copies its key; the LedgerCodeId setter sees the
        ' navigation already matching and keeps it. Clearing the navigation leaves LedgerCodeId as
        ' it was.
        If Me.tblLedgerCode IsNot Nothing Then
            If Not Me.tblLedgerCode.tblPayslipSubLines.Contains(Me) Then
                Me.tblLedgerCode.tblPayslipSubLines.Add(Me)
            End If
            LedgerCodeId = Me.tblLedgerCode.LedgerCodeId
        End If
        If ChangeTracker.ChangeTrackingEnabled Then
            ' If the ledger code being set is the one recorded as original, the entry is removed
            ' because the link is back where it started; otherwise previousValue is recorded.
            If ChangeTracker.OriginalValues.ContainsKey("tblLedgerCode") _
               AndAlso ChangeTracker.OriginalValues("tblLedgerCode") Is Me.tblLedgerCode Then
                ChangeTracker.OriginalValues.Remove("tblLedgerCode")
            Else
                ChangeTracker.RecordOriginalValue("tblLedgerCode", previousValue)
            End If
            If Me.tblLedgerCode IsNot Nothing AndAlso Not Me.tblLedgerCode.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblLedgerCode.StartTracking()
            End If
        End If
    End Sub

    Private Sub FixuptblPayslipLine(previousValue As tblPayslipLine)
            If IsDeserializing Then
                Return
            End If
            ' Detaches from the old payslip line's collection if it still contains this sub-line.
            If (previousValue IsNot Nothing AndAlso previousValue.tblPayslipSubLines.Contains(Me)) Then
                previousValue.tblPayslipSubLines.Remove(Me)
            End If
        If Me.tblPayslipLine IsNot Nothing Then
            If Not Me.tblPayslipLine.tblPayslipSubLines.Contains(Me) Then
                Me.tblPayslipLine.tblPayslipSubLines.Add(Me)
            End If
            ' Syncs TransLineID to the parent. For example, linking a line with key K sets
            ' TransLineID to K, passes the old key to RecordOriginalValue, and marks the sub-line
            ' Modified unless it is Added or Deleted.
            TransLineID = Me.tblPayslipLine.TransLineId
        End If
        If ChangeTracker.ChangeTrackingEnabled Then
            ' Example: changing line L1 to L2 records L1; changing L2 back to L1 finds L1 stored
            ' and removes the entry, so no navigation change stays recorded.
            If ChangeTracker.OriginalValues.ContainsKey("tblPayslipLine") _
               AndAlso ChangeTracker.OriginalValues("tblPayslipLine") Is Me.tblPayslipLine Then
                ChangeTracker.OriginalValues.Remove("tblPayslipLine")
            Else
                ChangeTracker.RecordOriginalValue("tblPayslipLine", previousValue)
            End If
            ' As with the ledger code, an untracked payslip line starts tracking once it is
            ' attached.
            If Me.tblPayslipLine IsNot Nothing AndAlso Not Me.tblPayslipLine.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblPayslipLine.StartTracking()
            End If
        End If
    End Sub

End Class

End Namespace
