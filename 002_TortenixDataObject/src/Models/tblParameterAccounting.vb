' Defines a serializable accounting-parameter record whose four nullable Guid keys point at one
' department and three expense records, each key paired with an object reference to that parent.
' Key setters and reference setters keep each pair in step. Changing a key drops a reference whose
' key no longer matches. Setting a reference runs a fixup that moves this record between the
' parents' child collections, copies the parent's key in, records original values and starts
' tracking the parent. A lazily created ObjectChangeTracker holds the state: key changes mark the
' record Modified, and a move to Deleted clears all four references.
Imports System.Collections.Generic
Imports System.Diagnostics.CodeAnalysis
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports System.Xml.Serialization
Namespace Models
    <Serializable()>
    <DataContract(IsReference:=True)>
    <KnownType(GetType(tblDepartment))>
    <KnownType(GetType(tblExpense))>
    Public Class tblParameterAccounting
        Implements IObjectWithChangeTracker
        Implements INotifyPropertyChanged

        Public Function EntityKey() As System.Guid Implements IObjectWithChangeTracker.EntityKey
            Return _iD
        End Function

        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return "Parameter Accounting"
        End Function

        ''' <summary>
        ''' Lists only the four foreign-key properties, in this order; each name matches a case of
        ''' GetParentEntityType once lowercased.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            Dim properties As New List(Of String)
            properties.Add("BankChargesExp")
            properties.Add("BankInterestPaidExp")
            properties.Add("AdminPostingDepartment")
            properties.Add("BankInterestReceivedExp")
            Return properties
        End Function

        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As System.Type Implements IObjectWithChangeTracker.GetParentEntityType
            ' Lowercasing makes the match case-insensitive, so "BankChargesExp" and
            ' "BANKCHARGESEXP" both give tblExpense; any other name falls through to Nothing.
            Select Case ForeignKeyPropertyName.ToLower()
                Case "adminpostingdepartment"
                    Return GetType(tblDepartment)
                Case "bankchargesexp"
                    Return GetType(tblExpense)
                Case "bankinterestpaidexp"
                    Return GetType(tblExpense)
                Case "bankinterestreceivedexp"
                    Return GetType(tblExpense)
            End Select
            Return Nothing
        End Function

        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return "tblParameterAccountings"
        End Function

        Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
            Dim entityType As System.Type = Entity.GetType()
            Return False
        End Function

        Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
            Dim entityType As System.Type = Entity.GetType()
            Return False
        End Function

        ''' <summary>
        ''' Deep copy by a serialize/deserialize round trip through memory. Every DataMember goes
        ''' with it, including the referenced parents and the tracker, so the copy gets its own
        ''' parent objects. OnDeserializedMethod then turns tracking on for it.
        ''' </summary>
        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            Dim serializer As New DataContractSerializer(GetType(tblParameterAccounting))
            Using stream As New System.IO.MemoryStream()
                serializer.WriteObject(stream, Me)
                ' Rewinds the stream so ReadObject starts from the first written byte instead of
                ' the end.
                stream.Position = 0
                Return CType(serializer.ReadObject(stream), tblParameterAccounting)
            End Using
        End Function

        <DataMember()>
        Public Property ID As System.Guid
            Get
                Return _iD
            End Get
            Set(value As System.Guid)

                If (Not Object.Equals(_iD, value)) Then

                    ' The key may change freely while tracking is off or the record is still
                    ' Added. For example, once a loaded record is tracked as Unchanged, assigning
                    ' a new Guid throws.
                    If ((ChangeTracker.ChangeTrackingEnabled AndAlso (ChangeTracker.State <> ObjectState.Added))) Then
                        Throw New InvalidOperationException("The property 'ID' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If

                    _iD = value
                    OnPropertyChanged("ID")
                End If

            End Set
        End Property
        Private _iD As System.Guid

        <DataMember()>
        Public Property BankChargesExp As System.Nullable(Of System.Guid)
            Get
                Return _bankChargesExp
            End Get
            Set(value As System.Nullable(Of System.Guid))

                ' Object.Equals compares the nullable values, so setting the same Guid or Nothing
                ' twice records nothing and raises no event.
                If (Not Object.Equals(_bankChargesExp, value)) Then

                    ' The old key is passed to the tracker before it is overwritten, so the
                    ' tracker can still see what the stored row held.
                    ChangeTracker.RecordOriginalValue("BankChargesExp", _bankChargesExp)

                    ' During deserialization members arrive in arbitrary order, so the key must
                    ' not clear a reference that has not yet been matched up.
                    If (Not IsDeserializing) Then

                        ' Drops a reference whose key disagrees. Trace: the reference holds an
                        ' expense with Expense = G1 and the key is set to G2. Clearing the
                        ' reference runs the fixup, which removes this record from the old expense
                        ' and sets the key to Nothing through this setter. Control then returns
                        ' here and stores G2.
                        If ((Not (Me.tblExpenseByBankChargesExp) Is Nothing) AndAlso (Not Object.Equals(Me.tblExpenseByBankChargesExp.Expense, value))) Then
                            Me.tblExpenseByBankChargesExp = Nothing
                        End If

                    End If

                    _bankChargesExp = value
                    OnPropertyChanged("BankChargesExp")
                End If

            End Set
        End Property
        Private _bankChargesExp As System.Nullable(Of System.Guid)

        <DataMember()>
        Public Property BankInterestPaidExp As System.Nullable(Of System.Guid)
            Get
                Return _bankInterestPaidExp
            End Get
            Set(value As System.Nullable(Of System.Guid))

                ' Same pattern as BankChargesExp: record the old value, drop a reference whose
                ' Expense differs, then store and notify.
                If (Not Object.Equals(_bankInterestPaidExp, value)) Then

                    ChangeTracker.RecordOriginalValue("BankInterestPaidExp", _bankInterestPaidExp)

                    If (Not IsDeserializing) Then

                        If ((Not (Me.tblExpenseByBankInterestPaidExp) Is Nothing) AndAlso (Not Object.Equals(Me.tblExpenseByBankInterestPaidExp.Expense, value))) Then
                            Me.tblExpenseByBankInterestPaidExp = Nothing
                        End If

                    End If

                    _bankInterestPaidExp = value
                    OnPropertyChanged("BankInterestPaidExp")
                End If

            End Set
        End Property
        Private _bankInterestPaidExp As System.Nullable(Of System.Guid)

        <DataMember()>
        Public Property AdminPostingDepartment As System.Nullable(Of System.Guid)
            Get
                Return _adminPostingDepartment
            End Get
            Set(value As System.Nullable(Of System.Guid))

                ' Same pattern, compared against the referenced department's Department key.
                If (Not Object.Equals(_adminPostingDepartment, value)) Then

                    ChangeTracker.RecordOriginalValue("AdminPostingDepartment", _adminPostingDepartment)

                    If (Not IsDeserializing) Then

                        If ((Not (Me.tblDepartment) Is Nothing) AndAlso (Not Object.Equals(Me.tblDepartment.Department, value))) Then
                            Me.tblDepartment = Nothing
                        End If

                    End If

                    _adminPostingDepartment = value
                    OnPropertyChanged("AdminPostingDepartment")
                End If

            End Set
        End Property
        Private _adminPostingDepartment As System.Nullable(Of System.Guid)

        <DataMember()>
        Public Property BankInterestReceivedExp As System.Nullable(Of System.Guid)
            Get
                Return _bankInterestReceivedExp
            End Get
            Set(value As System.Nullable(Of System.Guid))

                ' Same pattern as the other expense keys, for the interest-received link.
                If (Not Object.Equals(_bankInterestReceivedExp, value)) Then

                    ChangeTracker.RecordOriginalValue("BankInterestReceivedExp", _bankInterestReceivedExp)

                    If (Not IsDeserializing) Then

                        If ((Not (Me.tblExpenseByBankInterestReceivedExp) Is Nothing) AndAlso (Not Object.Equals(Me.tblExpenseByBankInterestReceivedExp.Expense, value))) Then
                            Me.tblExpenseByBankInterestReceivedExp = Nothing
                        End If

                    End If

                    _bankInterestReceivedExp = value
                    OnPropertyChanged("BankInterestReceivedExp")
                End If

            End Set
        End Property
        Private _bankInterestReceivedExp As System.Nullable(Of System.Guid)

        <DataMember()>
        Public Property tblDepartment As tblDepartment
            Get
                Return _tblDepartment
            End Get
            Set(value As tblDepartment)

                ' The comparison is by reference. A different department instance with the same
                ' key still runs the fixup and re-links collections.
                If (Not Object.ReferenceEquals(_tblDepartment, value)) Then

                    ' The previous parent is kept before the field is overwritten, because the
                    ' fixup must remove this record from that parent's collection.
                    Dim previousValue = Me._tblDepartment
                    Me._tblDepartment = value
                    FixuptblDepartment(previousValue, False)
                    ' Raises the event without touching tracker state; the record becomes Modified
                    ' only through the key assignment made inside the fixup.
                    OnNavigationPropertyChanged("tblDepartment")

                End If

            End Set
        End Property
        Private _tblDepartment As tblDepartment

        <DataMember()>
        Public Property tblExpenseByBankChargesExp As tblExpense
            Get
                Return _tblExpenseByBankChargesExp
            End Get
            Set(value As tblExpense)

                ' Same reference-compare, store, fixup, notify sequence as tblDepartment, for the
                ' bank-charges expense.
                If (Not Object.ReferenceEquals(_tblExpenseByBankChargesExp, value)) Then

                    Dim previousValue = Me._tblExpenseByBankChargesExp
                    Me._tblExpenseByBankChargesExp = value
                    FixuptblExpenseByBankChargesExp(previousValue, False)
                    OnNavigationPropertyChanged("tblExpenseByBankChargesExp")

                End If

            End Set
        End Property
        Private _tblExpenseByBankChargesExp As tblExpense

        <DataMember()>
        Public Property tblExpenseByBankInterestPaidExp As tblExpense
            Get
                Return _tblExpenseByBankInterestPaidExp
            End Get
            Set(value As tblExpense)

                ' Same sequence, for the interest-paid expense link.
                If (Not Object.ReferenceEquals(_tblExpenseByBankInterestPaidExp, value)) Then

                    Dim previousValue = Me._tblExpenseByBankInterestPaidExp
                    Me._tblExpenseByBankInterestPaidExp = value
                    FixuptblExpenseByBankInterestPaidExp(previousValue, False)
                    OnNavigationPropertyChanged("tblExpenseByBankInterestPaidExp")

                End If

            End Set
        End Property
        Private _tblExpenseByBankInterestPaidExp As tblExpense

        <DataMember()>
        Public Property tblExpenseByBankInterestReceivedExp As tblExpense
            Get
                Return _tblExpenseByBankInterestReceivedExp
            End Get
            Set(value As tblExpense)

                ' Same sequence, for the interest-received expense link.
                If (Not Object.ReferenceEquals(_tblExpenseByBankInterestReceivedExp, value)) Then

                    Dim previousValue = Me._tblExpenseByBankInterestReceivedExp
                    Me._tblExpenseByBankInterestReceivedExp = value
                    FixuptblExpenseByBankInterestReceivedExp(previousValue, False)
                    OnNavigationPropertyChanged("tblExpenseByBankInterestReceivedExp")

                End If

            End Set
        End Property
        Private _tblExpenseByBankInterestReceivedExp As tblExpense

        Protected Overridable Sub OnPropertyChanged(propertyName As String)

            ' Added and Deleted are kept as they are, so editing a new record does not turn it
            ' into an update, and editing a deleted one does not revive it. Every other state
            ' becomes Modified.
            If (ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted) Then
                ChangeTracker.State = ObjectState.Modified
            End If

            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))

        End Sub

        ''' <summary>
        ''' Only notifies listeners; unlike OnPropertyChanged it leaves the state alone.
        ''' </summary>
        Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
        <DataMember()>
        Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get
                ' Created on first read, so every code path that touches ChangeTracker gets a
                ' tracker with the delete handler attached.
                If _changeTracker Is Nothing Then
                    _changeTracker = New ObjectChangeTracker()
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                Return _changeTracker
            End Get
            Set(value As ObjectChangeTracker)
                ' Detaches from the outgoing tracker so it can no longer clear this record's
                ' references when its own state changes.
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

        Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
            ' Only a move to Deleted matters. The record is unlinked from all its parents before
            ' the delete is applied.
            If e.NewState = ObjectState.Deleted Then
                ClearNavigationProperties()
            End If
        End Sub

        ''' <summary>
        ''' True only between the serializer's OnDeserializing and OnDeserialized callbacks. While
        ''' it is set, key setters skip their reference checks and every fixup returns at once.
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

        <OnDeserializing()>
        Public Sub OnDeserializingMethod(context As StreamingContext)
            IsDeserializing = True
        End Sub

        <OnDeserialized()>
        Public Sub OnDeserializedMethod(context As StreamingContext)
            IsDeserializing = False
            ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        ''' <summary>
        ''' Each assignment goes through a reference setter and its fixup with skipKeys False. So
        ''' the record leaves each parent's collection and its four keys are set to Nothing as well.
        ''' </summary>
        Protected Overridable Sub ClearNavigationProperties()
            Me.tblDepartment = Nothing
            Me.tblExpenseByBankChargesExp = Nothing
            Me.tblExpenseByBankInterestPaidExp = Nothing
            Me.tblExpenseByBankInterestReceivedExp = Nothing
        End Sub

        Private Sub FixuptblDepartment(previousValue As tblDepartment, Optional skipKeys As Boolean = False)
            ' Skipped while loading, so a half-built graph is not re-linked and keys read from the
            ' stream are not overwritten.
            If IsDeserializing Then
                Return
            End If

            ' Contains is checked first, so a record missing from the old parent's collection
            ' causes no removal.
            If previousValue IsNot Nothing AndAlso previousValue.tblParameterAccountings.Contains(Me) Then
                previousValue.tblParameterAccountings.Remove(Me)
            End If

            If Me.tblDepartment IsNot Nothing Then
                ' The Contains check stops a duplicate entry when the parent already lists this
                ' record, for example after the parent's own fixup added it.
                If Not Me.tblDepartment.tblParameterAccountings.Contains(Me) Then
                    Me.tblDepartment.tblParameterAccountings.Add(Me)
                End If
                ' The key always follows the attached parent. Setting it runs the key setter,
                ' whose reference check passes because the keys now agree.
                AdminPostingDepartment = Me.tblDepartment.Department
            ElseIf Not skipKeys Then
                AdminPostingDepartment = Nothing
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                ' If the reference is back to the originally recorded parent, the change is
                ' undone, so the original entry is dropped. Otherwise the parent being replaced is
                ' recorded.
                If ChangeTracker.OriginalValues.ContainsKey("tblDepartment") AndAlso ChangeTracker.OriginalValues("tblDepartment") Is Me.tblDepartment Then
                    ChangeTracker.OriginalValues.Remove("tblDepartment")
                Else
                    ChangeTracker.RecordOriginalValue("tblDepartment", previousValue)
                End If
                ' A parent attached while untracked starts tracking, so edits to it are recorded
                ' from this point on.
                If Me.tblDepartment IsNot Nothing AndAlso Not Me.tblDepartment.ChangeTracker.ChangeTrackingEnabled Then
                    ObjectWithChangeTrackerExtensions.StartTracking(Me.tblDepartment)
                End If
            End If
        End Sub

        Private Sub FixuptblExpenseByBankChargesExp(previousValue As tblExpense, Optional skipKeys As Boolean = False)
            If IsDeserializing Then
                Return
            End If

            ' Same unlinking as FixuptblDepartment, using the expense's bank-charges child
            ' collection.
            If previousValue IsNot Nothing AndAlso previousValue.tblParameterAccountingByBankChargesExp.Contains(Me) Then
                previousValue.tblParameterAccountingByBankChargesExp.Remove(Me)
            End If

            If Me.tblExpenseByBankChargesExp IsNot Nothing Then
                If Not Me.tblExpenseByBankChargesExp.tblParameterAccountingByBankChargesExp.Contains(Me) Then
                    Me.tblExpenseByBankChargesExp.tblParameterAccountingByBankChargesExp.Add(Me)
                End If
                ' Copies the expense's Expense key into BankChargesExp, so key and reference agree
                ' after every assignment.
                BankChargesExp = Me.tblExpenseByBankChargesExp.Expense
            ElseIf Not skipKeys Then
                BankChargesExp = Nothing
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                ' The original-value entry is keyed by the reference's property name, separate
                ' from the BankChargesExp key entry made in the key setter.
                If ChangeTracker.OriginalValues.ContainsKey("tblExpenseByBankChargesExp") AndAlso ChangeTracker.OriginalValues("tblExpenseByBankChargesExp") Is Me.tblExpenseByBankChargesExp Then
                    ChangeTracker.OriginalValues.Remove("tblExpenseByBankChargesExp")
                Else
                    ChangeTracker.RecordOriginalValue("tblExpenseByBankChargesExp", previousValue)
                End If
                If Me.tblExpenseByBankChargesExp IsNot Nothing AndAlso Not Me.tblExpenseByBankChargesExp.ChangeTracker.ChangeTrackingEnabled Then
                    ObjectWithChangeTrackerExtensions.StartTracking(Me.tblExpenseByBankChargesExp)
                End If
            End If
        End Sub

        Private Sub FixuptblExpenseByBankInterestPaidExp(previousValue As tblExpense, Optional skipKeys As Boolean = False)
            If IsDeserializing Then
                Return
            End If

            ' Unlinks from the previous expense's interest-paid collection, the one that lists
            ' records pointing at it for that role.
            If previousValue IsNot Nothing AndAlso previousValue.tblParameterAccountingByBankInterestPaidExp.Contains(Me) Then
                previousValue.tblParameterAccountingByBankInterestPaidExp.Remove(Me)
            End If

            If Me.tblExpenseByBankInterestPaidExp IsNot Nothing Then
                If Not Me.tblExpenseByBankInterestPaidExp.tblParameterAccountingByBankInterestPaidExp.Contains(Me) Then
                    Me.tblExpenseByBankInterestPaidExp.tblParameterAccountingByBankInterestPaidExp.Add(Me)
                End If
                ' Keeps BankInterestPaidExp equal to the attached expense's key; Nothing when
                ' detached and skipKeys is False.
                BankInterestPaidExp = Me.tblExpenseByBankInterestPaidExp.Expense
            ElseIf Not skipKeys Then
                BankInterestPaidExp = Nothing
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                ' A return to the original expense removes the recorded entry instead of recording
                ' the same object again.
                If ChangeTracker.OriginalValues.ContainsKey("tblExpenseByBankInterestPaidExp") AndAlso ChangeTracker.OriginalValues("tblExpenseByBankInterestPaidExp") Is Me.tblExpenseByBankInterestPaidExp Then
                    ChangeTracker.OriginalValues.Remove("tblExpenseByBankInterestPaidExp")
                Else
                    ChangeTracker.RecordOriginalValue("tblExpenseByBankInterestPaidExp", previousValue)
                End If
                If Me.tblExpenseByBankInterestPaidExp IsNot Nothing AndAlso Not Me.tblExpenseByBankInterestPaidExp.ChangeTracker.ChangeTrackingEnabled Then
                    ObjectWithChangeTrackerExtensions.StartTracking(Me.tblExpenseByBankInterestPaidExp)
                End If
            End If
        End Sub

        Private Sub FixuptblExpenseByBankInterestReceivedExp(previousValue As tblExpense, Optional skipKeys As Boolean = False)
            If IsDeserializing Then
                Return
            End If

            ' Unlinks from the previous expense's interest-received collection. The same expense
            ' may still list this record under another role.
            If previousValue IsNot Nothing AndAlso previousValue.tblParameterAccountingByBankInterestReceivedExp.Contains(Me) Then
                previousValue.tblParameterAccountingByBankInterestReceivedExp.Remove(Me)
            End If

            If Me.tblExpenseByBankInterestReceivedExp IsNot Nothing Then
                If Not Me.tblExpenseByBankInterestReceivedExp.tblParameterAccountingByBankInterestReceivedExp.Contains(Me) Then
                    Me.tblExpenseByBankInterestReceivedExp.tblParameterAccountingByBankInterestReceivedExp.Add(Me)
                End If
                ' Keeps BankInterestReceivedExp equal to the attached expense's key.
                BankInterestReceivedExp = Me.tblExpenseByBankInterestReceivedExp.Expense
            ElseIf Not skipKeys Then
                BankInterestReceivedExp = Nothing
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                ' Same restore-or-record step as the other fixups, under the
                ' tblExpenseByBankInterestReceivedExp name.
                If ChangeTracker.OriginalValues.ContainsKey("tblExpenseByBankInterestReceivedExp") AndAlso ChangeTracker.OriginalValues("tblExpenseByBankInterestReceivedExp") Is Me.tblExpenseByBankInterestReceivedExp Then
                    ChangeTracker.OriginalValues.Remove("tblExpenseByBankInterestReceivedExp")
                Else
                    ChangeTracker.RecordOriginalValue("tblExpenseByBankInterestReceivedExp", previousValue)
                End If
                ' Starts tracking an untracked expense newly attached in this role.
                If Me.tblExpenseByBankInterestReceivedExp IsNot Nothing AndAlso Not Me.tblExpenseByBankInterestReceivedExp.ChangeTracker.ChangeTrackingEnabled Then
                    ObjectWithChangeTrackerExtensions.StartTracking(Me.tblExpenseByBankInterestReceivedExp)
                End If
            End If
        End Sub

    End Class

End Namespace
