' Represents an employee record as a self-tracking entity tied one-to-one to a contact record that
' shares its key. The constructor creates that contact. The tblContact setter and FixuptblContact
' keep both ends pointing at each other and keep Employee equal to the contact's ContactID. Each
' scalar setter records the old value in the ChangeTracker and then calls OnPropertyChanged, which
' marks a non-new, non-deleted entity Modified and raises PropertyChanged. When the tracker
' reports a move to Deleted the contact link is cleared, and Clone copies the graph through a
' DataContractSerializer round trip whose callbacks turn tracking on in the copy.
Imports System
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports Newtonsoft

Namespace Models

    ''' <summary>
    ''' IsReference makes the serializer write shared objects once and refer back to them, so the
    ''' two-way link between this employee and its contact survives a round trip; KnownType lets the
    ''' contact type appear in the graph.
    ''' </summary>
    <Serializable()>
    <DataContract(IsReference:=True)>
    <KnownType(GetType(tblContact))>
    Public Class tblEmployee
        Implements IRecordCard
        Implements IObjectWithChangeTracker
        Implements INotifyPropertyChanged

        Public ReadOnly Property RecordCardDsc As String Implements IRecordCard.RecordCardDsc
            Get
                ' Builds the name from its parts on every read, so the description always
                ' reflects the latest edits. For example, Title "Dr", FirstName "A" and LastName
                ' "B" give "Dr A B", and an empty Title still leaves the leading space. When
                ' tblContact is not set, as once the entity moves to Deleted, it is empty.
                If tblContact Is Nothing Then
                    Return String.Empty
                End If
                Return tblContact.Title & " " & tblContact.FirstName & " " & tblContact.LastName
            End Get
        End Property

        Public ReadOnly Property RecordCardID As Guid Implements IRecordCard.RecordCardID
            Get
                ' The card identifies the employee by its key, which the constructor keeps equal
                ' to the contact's ContactID.
                Return Employee
            End Get
        End Property

        Public ReadOnly Property RecordCardIDColumnName As String Implements IRecordCard.RecordCardIDColumnName
            Get
                Return "Employee"
            End Get
        End Property
        ''' <summary>
        ''' Both archive accessors go through the Archive property, so SetArchive with a new value
        ''' records the original and marks the entity Modified, while passing the current value does
        ''' nothing.
        ''' </summary>
        Public Function GetArchive() As Boolean Implements IRecordCard.GetArchive
            Return Archive
        End Function
        Public Sub SetArchive(Archive As Boolean) Implements IRecordCard.SetArchive
            Me.Archive = Archive
        End Sub

        Public Sub Delete() Implements IRecordCard.Delete
            ' Deletion is handed to MarkAsDeleted; if the tracker then reports a move to Deleted,
            ' HandleObjectStateChanging drops the contact link.
            Me.MarkAsDeleted()
        End Sub

        Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
            Return _employee
        End Function

        ''' <summary>
        ''' What is the user record main view key
        ''' i.e. for pupil it's UPN
        ''' </summary>
        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return "Employee"
        End Function

        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            ' Names the editable scalar fields; the Employee key and the tblContact navigation are
            ' left out, and a new list is built on every call.
            Dim objList As List(Of String)
            objList = New List(Of String)
            objList.Add("BankSort")
            objList.Add("BankAcc")
            objList.Add("BankName")
            objList.Add("Gender")
            objList.Add("Archive")
            Return objList
        End Function

        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type _
            Implements IObjectWithChangeTracker.GetParentEntityType
            ' Matching is case-insensitive through ToLower, so "Employee" or "EMPLOYEE" gives
            ' tblContact and any other name gives Nothing; a Nothing argument throws because
            ' ToLower is called on it.
            Select Case ForeignKeyPropertyName.ToLower()
                Case "employee"
                    Return GetType(tblContact)

            End Select
            Return Nothing
        End Function

        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName

            Return "tblEmployee"
        End Function


        Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection

            ' No entity type is listed, so every call falls through and returns False without
            ' adding anything.
            Dim EntityType = Entity.GetType()
            Select Case EntityType

            End Select
            Return False
        End Function

        Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection

            Dim EntityType = Entity.GetType()
            Select Case EntityType

            End Select
            Return False
        End Function

        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone

            ' Deep copy by writing to memory and reading back; the contact comes along as a data
            ' member, and OnDeserializedMethod on the copy enables tracking, so the result is a
            ' separate tracked graph.
            Dim ser As New Runtime.Serialization.DataContractSerializer(GetType(tblEmployee))
            Using ms As New System.IO.MemoryStream()
                ser.WriteObject(ms, Me)
                ms.Position = 0
                Dim newobj = DirectCast(ser.ReadObject(ms), tblEmployee)
                Return newobj
            End Using

        End Function

        Public Sub New()
            MyBase.New()
            ' A new key is drawn first, but assigning tblContact below runs FixuptblContact, which
            ' copies the contact's ContactID into Employee; the line after that writes Employee
            ' back into the contact so both keys end up equal.
            Employee = Guid.NewGuid()
            BankSort = ""
            BankAcc = ""
            BankName = ""
            Gender = ""
            tblContact = New tblContact()
            tblContact.ContactID = Employee
            tblContact.ContactCategory = Models.tblContact.eContactCategory.Employee
        End Sub

#Region "Primitive Properties"
        <DataMember()>
        Public Property Employee As Guid
            Get
                Return _employee
            End Get
            Set(ByVal value As Guid)
                If Not Object.Equals(_employee, value) Then
                    ' The key is frozen once tracking is on unless the entity is still Added; for
                    ' example a tracked Unchanged employee rejects a new Guid, while a newly
                    ' constructed one accepts it.
                    If (ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added) Then
                        Throw New InvalidOperationException("The property 'Employee' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    ' Outside deserialization, a contact whose ContactID differs from the new key
                    ' is detached, keeping the rule that both keys match.
                    If Not (IsDeserializing) Then
                        If (Me.tblContact IsNot Nothing AndAlso Not Object.Equals(Me.tblContact.ContactID, value)) Then
                            Me.tblContact = Nothing
                        End If
                    End If
                    Me._employee = value
                    OnPropertyChanged("Employee")
                End If
            End Set
        End Property
        Private _employee As Guid

        <DataMember()>
        Public Property BankSort As String
            Get
                Return _bankSort
            End Get
            Set(ByVal value As String)
                If Not Object.Equals(_bankSort, value) Then
                    ' The value before the edit is stored under the property name before the field
                    ' is overwritten; BankAcc, BankName, Gender and Archive follow the same
                    ' pattern.
                    ChangeTracker.RecordOriginalValue("BankSort", _bankSort)
                    Me._bankSort = value
                    OnPropertyChanged("BankSort")
                End If
            End Set
        End Property
        Private _bankSort As String

        <DataMember()>
        Public Property BankAcc As String
            Get
                Return _bankAcc
            End Get
            Set(ByVal value As String)
                If Not Object.Equals(_bankAcc, value) Then
                    ChangeTracker.RecordOriginalValue("BankAcc", _bankAcc)
                    Me._bankAcc = value
                    OnPropertyChanged("BankAcc")
                End If
            End Set
        End Property
        Private _bankAcc As String

        <DataMember()>
        Public Property BankName As String
            Get
                Return _bankName
            End Get
            Set(ByVal value As String)
                If Not Object.Equals(_bankName, value) Then
                    ChangeTracker.RecordOriginalValue("BankName", _bankName)
                    Me._bankName = value
                    OnPropertyChanged("BankName")
                End If
            End Set
        End Property
        Private _bankName As String

        <DataMember()>
        Public Property Gender As String
            Get
                Return _gender
            End Get
            Set(ByVal value As String)
                If Not Object.Equals(_gender, value) Then
                    ChangeTracker.RecordOriginalValue("Gender", _gender)
                    Me._gender = value
                    OnPropertyChanged("Gender")
                End If
            End Set
        End Property
        Private _gender As String

        <DataMember()>
        Public Property Archive As Boolean
            Get
                Return _archive
            End Get
            Set(ByVal value As Boolean)
                If Not Object.Equals(_archive, value) Then
                    ChangeTracker.RecordOriginalValue("Archive", _archive)
                    Me._archive = value
                    OnPropertyChanged("Archive")
                End If
            End Set
        End Property
        Private _archive As Boolean

#End Region
#Region "Navigation Properties"

        <DataMember()>
        Public Property tblContact As tblContact
            Get
                Return _tblContact
            End Get
            Set(ByVal value As tblContact)
                ' Compared by reference, so assigning the same contact instance again does
                ' nothing.
                If Not (_tblContact Is value) Then
                    ' For a tracked entity not in Added state, a new contact must already carry
                    ' this employee's key; setting Nothing is allowed in any state, which
                    ' ClearNavigationProperties relies on when the entity is deleted.
                    If (ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added AndAlso value IsNot Nothing) Then
                        If Not Object.Equals(Employee, value.ContactID) Then
                            Throw New InvalidOperationException("The principal end of an identifying relationship can only be changed when the dependent end is in the Added state.")
                        End If
                    End If
                    Dim previousValue As tblContact = Me._tblContact
                    Me._tblContact = value
                    ' The fixup runs after the field is updated so it sees the new contact and can
                    ' still unlink the previous one.
                    FixuptblContact(previousValue)
                    OnNavigationPropertyChanged("tblContact")
                End If
            End Set
        End Property
        Private _tblContact As tblContact

#End Region
#Region "Change Tracking"

        Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
            ' Added and Deleted are kept; any other state becomes Modified. For example, editing
            ' BankSort on an Unchanged employee makes it Modified, while a new employee stays
            ' Added.
            If (Me.ChangeTracker.State <> ObjectState.Added AndAlso Me.ChangeTracker.State <> ObjectState.Deleted) Then
                Me.ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub


        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged


        <DataMember()>
        Public Property ChangeTracker As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get
                ' The tracker is created on first read with its state-change handler attached, so
                ' the getter never returns Nothing.
                If _changeTracker Is Nothing Then
                    _changeTracker = New ObjectChangeTracker()
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                Return _changeTracker
            End Get
            Set(value As ObjectChangeTracker)
                ' Replacing the tracker moves the handler from the old instance to the new one, so
                ' only the current tracker's state changes reach this entity.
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
            If e.NewState = ObjectState.Deleted Then
                Me.ClearNavigationProperties()
            End If
        End Sub

        Friend Sub HandleCascadeDelete(sender As Object, e As ObjectStateChangingEventArgs)
            ' Handler for another object's state change: when that sender moves to Deleted, this
            ' employee is marked deleted too.
            If (e.NewState = ObjectState.Deleted) Then
                Me.MarkAsDeleted()
            End If
        End Sub

#End Region
#Region "Deserialization Methods"
        Protected Property IsDeserializing As Boolean
            Get
                Return _isDeserializing
            End Get
            Private Set(value As Boolean)
                _isDeserializing = value
            End Set
        End Property
        Private _isDeserializing As Boolean

        <System.Runtime.Serialization.OnDeserializing()>
        Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
            ' Set before the serializer fills members, so the Employee setter and FixuptblContact
            ' skip their key and link fixups.
            Me.IsDeserializing = True
        End Sub

        <System.Runtime.Serialization.OnDeserialized()>
        Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
            Me.IsDeserializing = False
            ' Tracking is switched on only once the object is complete, so deserialized and cloned
            ' employees start out tracked.
            Me.ChangeTracker.ChangeTrackingEnabled = True
        End Sub

#End Region

#Region "ClearNavigationProperties"

        ''' <summary>
        ''' Clear all of the Entity Framework Navigation Properties
        ''' </summary>
        Protected Overridable Sub ClearNavigationProperties()
            ' Going through the property setter means FixuptblContact clears the contact's
            ' back-reference and records the change when tracking is on.
            Me.tblContact = Nothing
        End Sub


#End Region
#Region "Association Fixup"

        Private Sub FixuptblContact(previousValue As tblContact)

            If (Me.IsDeserializing) Then
                Return
            End If

            ' The old contact is unlinked only if it still points back here, so a contact already
            ' taken by another employee keeps that owner.
            If (previousValue IsNot Nothing AndAlso Object.ReferenceEquals(previousValue.tblEmployee, Me)) Then
                previousValue.tblEmployee = Nothing
            End If

            If (Me.tblContact IsNot Nothing) Then
                Me.tblContact.tblEmployee = Me
                ' This goes through the Employee setter; the tblContact setter has already made
                ' sure the ids match for a tracked entity not in Added state, so the key check
                ' there does not throw.
                Me.Employee = Me.tblContact.ContactID
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                ' If the contact now assigned is the one stored as the original, the edit has been
                ' undone and the entry is removed; otherwise the previous contact is recorded. For
                ' example, replacing contact A with B records A, and setting A back removes that
                ' entry.
                If ChangeTracker.OriginalValues.ContainsKey("tblContact") _
                    AndAlso (Me.ChangeTracker.OriginalValues("tblContact") Is Me.tblContact) Then
                    Me.ChangeTracker.OriginalValues.Remove("tblContact")
                Else
                    Me.ChangeTracker.RecordOriginalValue("tblContact", previousValue)
                End If
                ' A newly linked contact that is not yet tracked is started, so its own edits are
                ' captured as well.
                If (Me.tblContact IsNot Nothing AndAlso Not Me.tblContact.ChangeTracker.ChangeTrackingEnabled) Then
                    Me.tblContact.StartTracking()
                End If
            End If
        End Sub

#End Region

    End Class
End Namespace
