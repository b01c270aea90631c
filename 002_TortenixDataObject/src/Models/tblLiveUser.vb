' Models a user login record with email, password, lockout counters and dates, tracking its own
' changes in the same way as the other entities. The two navigation properties are opposite ends
' of a one-to-one self-relationship. tblLiveUser2 is the principal whose LiveUserID this object
' copies, and tblLiveUser1 is the dependent. Assigning either end sets the partner's opposite end,
' and deleting a principal marks its dependent for deletion through HandleCascadeDelete hooked to
' the principal's tracker. Replacing a dependent that already existed marks it deleted.
Imports System.ComponentModel
Imports System.Runtime.Serialization

Namespace Models
<Serializable(), DataContract(IsReference:=True)>
<KnownType(GetType(tblLiveUser))>
Public Class tblLiveUser
    Implements IObjectWithChangeTracker, INotifyPropertyChanged

#Region "Primitive Properties"

    ''' <summary>
    ''' Auto-property outside the tracking pattern: assigning it records no original value, leaves
    ''' State alone and raises no PropertyChanged. It is not in the bound list.
    ''' </summary>
    <DataMember()>
    Public Property PlainTextPassword As String

    <DataMember()>
    Public Property LiveUserID As System.Guid
        Get
            Return _liveUserID
        End Get
        Set(value As System.Guid)
            If Not Equals(_liveUserID, value) Then
                ' The key may change only while tracking is off or the object is Added; otherwise
                ' this throws.
                If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                    Throw New InvalidOperationException("The property 'LiveUserID' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                ' The key also serves as the foreign key to the principal, so a principal whose ID
                ' no longer matches is detached here. The check is skipped while deserializing,
                ' when member order is not fixed.
                If Not IsDeserializing AndAlso tblLiveUser2 IsNot Nothing AndAlso Not Equals(tblLiveUser2.LiveUserID, value) Then
                    tblLiveUser2 = Nothing
                End If
                _liveUserID = value
                OnPropertyChanged("LiveUserID")
            End If
        End Set
    End Property
    Private _liveUserID As System.Guid

    <DataMember()>
    Public Property ContactID As System.Guid?
        Get
            Return _contactID
        End Get
        Set(value As System.Guid?)
            ' Nullable comparison: Nothing and Guid.Empty count as different, so the constructor's
            ' Guid.Empty assignment is a real change.
            If Not Equals(_contactID, value) Then
                ChangeTracker.RecordOriginalValue("ContactID", _contactID)
                _contactID = value
                OnPropertyChanged("ContactID")
            End If
        End Set
    End Property
    Private _contactID As System.Guid?

    <DataMember()>
    Public Property Email As String
        Get
            Return _email
        End Get
        Set(value As String)
            If Not Equals(_email, value) Then
                ChangeTracker.RecordOriginalValue("Email", _email)
                _email = value
                OnPropertyChanged("Email")
            End If
        End Set
    End Property
    Private _email As String

    <DataMember()>
    Public Property Password As String
        Get
            Return _password
        End Get
        Set(value As String)
            If Not Equals(_password, value) Then
                ChangeTracker.RecordOriginalValue("Password", _password)
                _password = value
                OnPropertyChanged("Password")
            End If
        End Set
    End Property
    Private _password As String

    <DataMember()>
    Public Property FailedPasswordAttemptCount As Byte
        Get
            Return _failedPasswordAttemptCount
        End Get
        Set(value As Byte)
            If Not Equals(_failedPasswordAttemptCount, value) Then
                ChangeTracker.RecordOriginalValue("FailedPasswordAttemptCount", _failedPasswordAttemptCount)
                _failedPasswordAttemptCount = value
                OnPropertyChanged("FailedPasswordAttemptCount")
            End If
        End Set
    End Property
    Private _failedPasswordAttemptCount As Byte

    <DataMember()>
    Public Property PasswordChangeRequired As Boolean
        Get
            Return _passwordChangeRequired
        End Get
        Set(value As Boolean)
            If Not Equals(_passwordChangeRequired, value) Then
                ChangeTracker.RecordOriginalValue("PasswordChangeRequired", _passwordChangeRequired)
                _passwordChangeRequired = value
                OnPropertyChanged("PasswordChangeRequired")
            End If
        End Set
    End Property
    Private _passwordChangeRequired As Boolean

    <DataMember()>
    Public Property IsLockedOut As Boolean
        Get
            Return _isLockedOut
        End Get
        Set(value As Boolean)
            If Not Equals(_isLockedOut, value) Then
                ChangeTracker.RecordOriginalValue("IsLockedOut", _isLockedOut)
                _isLockedOut = value
                OnPropertyChanged("IsLockedOut")
            End If
        End Set
    End Property
    Private _isLockedOut As Boolean

    <DataMember()>
    Public Property LoginAttempt As Byte
        Get
            Return _loginAttempt
        End Get
        Set(value As Byte)
            If Not Equals(_loginAttempt, value) Then
                ChangeTracker.RecordOriginalValue("LoginAttempt", _loginAttempt)
                _loginAttempt = value
                OnPropertyChanged("LoginAttempt")
            End If
        End Set
    End Property
    Private _loginAttempt As Byte

    <DataMember()>
    Public Property CreatedDate As Date
        Get
            Return _createdDate
        End Get
        Set(value As Date)
            If Not Equals(_createdDate, value) Then
                ChangeTracker.RecordOriginalValue("CreatedDate", _createdDate)
                _createdDate = value
                OnPropertyChanged("CreatedDate")
            End If
        End Set
    End Property
    Private _createdDate As Date

    <DataMember()>
    Public Property LastLoginDate As Date?
        Get
            Return _lastLoginDate
        End Get
        Set(value As Date?)
            If Not Equals(_lastLoginDate, value) Then
                ChangeTracker.RecordOriginalValue("LastLoginDate", _lastLoginDate)
                _lastLoginDate = value
                OnPropertyChanged("LastLoginDate")
            End If
        End Set
    End Property
    Private _lastLoginDate As Date?

#End Region

#Region "Navigation Properties"

    <DataMember()>
    Public Property tblLiveUser1 As tblLiveUser
        Get
            Return _tblLiveUser1
        End Get
        Set(value As tblLiveUser)
            If Not Equals(_tblLiveUser1, value) Then
                Dim previousValue As tblLiveUser = _tblLiveUser1
                _tblLiveUser1 = value
                FixuptblLiveUser1(previousValue)
                OnNavigationPropertyChanged("tblLiveUser1")
            End If
        End Set
    End Property
    Private _tblLiveUser1 As tblLiveUser

    <DataMember()>
    Public Property tblLiveUser2 As tblLiveUser
        Get
            Return _tblLiveUser2
        End Get
        Set(value As tblLiveUser)
            If Not Equals(_tblLiveUser2, value) Then
                ' For an existing tracked dependent, only a principal with the same LiveUserID is
                ' accepted; Nothing is always allowed, and an Added object may take any principal.
                If ChangeTracker.ChangeTrackingEnabled AndAlso
                   ChangeTracker.State <> ObjectState.Added AndAlso
                   value IsNot Nothing Then
                    If Not Equals(LiveUserID, value.LiveUserID) Then
                        Throw New InvalidOperationException("The principal end of an identifying relationship can only be changed when the dependent end is in the Added state.")
                    End If
                End If
                ' The field is written before the fixup, which reads the new principal through the
                ' property and detaches previousValue.
                Dim previousValue As tblLiveUser = _tblLiveUser2
                _tblLiveUser2 = value
                FixuptblLiveUser2(previousValue)
                OnNavigationPropertyChanged("tblLiveUser2")
            End If
        End Set
    End Property
    Private _tblLiveUser2 As tblLiveUser

#End Region

#Region "ChangeTracking"

    Protected Overridable Sub OnPropertyChanged(propertyName As String)
        ' Added and Deleted are kept; any other state becomes Modified.
        If ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted Then
            ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    <DataMember()>
    Public Property ChangeTracker As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            ' The tracker is created on first access and hooked so that deletion clears both
            ' navigation properties.
            If _changeTracker Is Nothing Then
                _changeTracker = New ObjectChangeTracker()
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
        End Get
        Set(value As ObjectChangeTracker)
            ' The old tracker is unhooked before the new one is hooked, so only the current
            ' tracker can clear this object's references.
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
        ' Clearing both ends runs both fixups, detaching each partner's back-reference.
        If e.NewState = ObjectState.Deleted Then
            ClearNavigationProperties()
        End If
    End Sub

    ''' <summary>
    ''' Hooked onto the principal's tracker by the principal's FixuptblLiveUser1, so it runs on the
    ''' dependent when its principal moves to Deleted and then calls MarkAsDeleted on it.
    ''' </summary>
    Friend Sub HandleCascadeDelete(sender As Object, e As ObjectStateChangingEventArgs)
        If (e.NewState = ObjectState.Deleted) Then
            Me.MarkAsDeleted()
        End If
    End Sub

    Protected Property IsDeserializing() As Boolean
        Get
            Return _isDeserializing
        End Get
        Private Set(value As Boolean)
            _isDeserializing = value
        End Set
    End Property
    Private _isDeserializing As Boolean

    <OnDeserializing()>
    Sub OnDeserializingMethod(ByVal context As StreamingContext)
        ' Tells setters and fixups to skip syncing while members are read in arbitrary order.
        Me.IsDeserializing = True
    End Sub

    <OnDeserialized()>
    Sub OnDeserializedMethod(ByVal context As StreamingContext)
        Me.IsDeserializing = False
        ' Deserialized objects, including Clone results, come back with tracking enabled.
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    Protected Overridable Sub ClearNavigationProperties()
        tblLiveUser1 = Nothing
        tblLiveUser2 = Nothing
    End Sub

#Region "Association Fixup"

    Private Sub FixuptblLiveUser1(previousValue As tblLiveUser)
        ' The cascade handler moves from the old dependent to the new one; this runs before the
        ' deserializing exit, so it is wired during deserialization too.
        If previousValue IsNot Nothing Then
            RemoveHandler ChangeTracker.ObjectStateChanging, AddressOf previousValue.HandleCascadeDelete
        End If
        If tblLiveUser1 IsNot Nothing Then
            AddHandler ChangeTracker.ObjectStateChanging, AddressOf tblLiveUser1.HandleCascadeDelete
        End If

        If IsDeserializing Then
            Exit Sub
        End If

        ' The old dependent is unlinked only if it still points back here, so a dependent already
        ' moved to another principal is left as it is.
        If previousValue IsNot Nothing AndAlso ReferenceEquals(previousValue.tblLiveUser2, Me) Then
            previousValue.tblLiveUser2 = Nothing
        End If
        If tblLiveUser1 IsNot Nothing Then
            ' Setting the back-reference runs the dependent's FixuptblLiveUser2, which copies this
            ' LiveUserID to it and tries to set tblLiveUser1 to itself; Equals sees the same value
            ' there, which stops the recursion.
            tblLiveUser1.tblLiveUser2 = Me
        End If
        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblLiveUser1") AndAlso
               ChangeTracker.OriginalValues("tblLiveUser1") Is tblLiveUser1 Then
                ChangeTracker.OriginalValues.Remove("tblLiveUser1")
            Else
                ' A replaced dependent that was not Added is marked for deletion; one still Added
                ' is just dropped.
                ChangeTracker.RecordOriginalValue("tblLiveUser1", previousValue)
                If previousValue IsNot Nothing AndAlso previousValue.ChangeTracker.State <> ObjectState.Added Then
                    previousValue.MarkAsDeleted()
                End If
            End If
            ' A newly attached dependent whose tracking is off has StartTracking called on it, so
            ' it joins tracking with this object.
            If tblLiveUser1 IsNot Nothing AndAlso Not tblLiveUser1.ChangeTracker.ChangeTrackingEnabled Then
                tblLiveUser1.StartTracking()
            End If
        End If
    End Sub

    Private Sub FixuptblLiveUser2(previousValue As tblLiveUser)
        If IsDeserializing Then
            Exit Sub
        End If

        If previousValue IsNot Nothing AndAlso ReferenceEquals(previousValue.tblLiveUser1, Me) Then
            previousValue.tblLiveUser1 = Nothing
        End If
        If tblLiveUser2 IsNot Nothing Then
            tblLiveUser2.tblLiveUser1 = Me
            ' Copying the principal's ID does not trip the key guard, since the tblLiveUser2
            ' setter already ensured equal IDs for a tracked, non-Added object.
            LiveUserID = tblLiveUser2.LiveUserID
        End If
        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblLiveUser2") AndAlso
               ChangeTracker.OriginalValues("tblLiveUser2") Is tblLiveUser2 Then
                ' Returning to the recorded original principal removes the entry, so the relation
                ' no longer reads as changed.
                ChangeTracker.OriginalValues.Remove("tblLiveUser2")
            Else
                ChangeTracker.RecordOriginalValue("tblLiveUser2", previousValue)
            End If
            If tblLiveUser2 IsNot Nothing AndAlso Not tblLiveUser2.ChangeTracker.ChangeTrackingEnabled Then
                tblLiveUser2.StartTracking()
            End If
        End If
    End Sub

#End Region

#End Region

    ''' <summary>
    ''' Each line runs its setter; LiveUserID, ContactID, Email and Password really change, while
    ''' the counters, flags, CreatedDate (DateTime.MinValue is the Date default) and LastLoginDate
    ''' already hold these values and return early.
    ''' </summary>
    Sub New()
        LiveUserID = Guid.NewGuid()
        ContactID = Guid.Empty
        Email = ""
        Password = ""
        FailedPasswordAttemptCount = 0
        PasswordChangeRequired = False
        IsLockedOut = False
        LoginAttempt = 0
        CreatedDate = DateTime.MinValue
        LastLoginDate = Nothing
    End Sub

    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
        Return _liveUserID
    End Function

    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return "Live User"
    End Function

    ''' <summary>
    ''' The key and PlainTextPassword are not in the bound list.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        Dim temp As New List(Of String)
        temp.Add("ContactID")
        temp.Add("Email")
        temp.Add("Password")
        temp.Add("FailedPasswordAttemptCount")
        temp.Add("PasswordChangeRequired")
        temp.Add("IsLockedOut")
        temp.Add("LoginAttempt")
        temp.Add("CreatedDate")
        temp.Add("LastLoginDate")
        Return temp
    End Function

    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
        ' Only the key maps to a parent type, and that parent is tblLiveUser itself, as the key
        ' doubles as the foreign key to the principal.
        Select Case ForeignKeyPropertyName.ToLower
            Case "liveuserid"
                Return GetType(tblLiveUser)
        End Select

        Return Nothing
    End Function

    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        ' Returns the navigation property name tblLiveUser2.
        Return "tblLiveUser2"
    End Function

    ''' <summary>
    ''' Returns False for any entity passed in.
    ''' </summary>
    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
        Dim c As Type = Entity.GetType
        Return False
    End Function

    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        Dim c As Type = Entity.GetType
        Return False
    End Function

    ''' <summary>
    ''' Serializing round trip: both navigation ends and the tracker are DataMembers, so linked
    ''' users are copied along, and the copy has tracking enabled.
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        Dim serializer As New System.Runtime.Serialization.DataContractSerializer(GetType(tblLiveUser))
        Using stream = New IO.MemoryStream()
            serializer.WriteObject(stream, Me)
            stream.Position = 0
            Return CType(serializer.ReadObject(stream), tblLiveUser)
        End Using
    End Function
End Class

End Namespace
