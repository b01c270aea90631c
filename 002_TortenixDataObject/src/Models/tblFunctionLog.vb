' Records a user's use of a function, a function key with a count, as a self-tracking entity tied
' to a user. Primitive setters skip unchanged values, record old ones with the
' ObjectChangeTracker, mark the object Modified and raise PropertyChanged. The tblUser navigation
' and the UserID foreign key are kept in step: setting the navigation runs FixuptblUser, which
' moves the entry between users' tblFunctionLogs collections and copies the user's key, while a
' UserID the loaded user lacks drops that user. Deserialization pauses the fix-up and then enables
' tracking, which Clone relies on.
Imports System.ComponentModel
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema
Imports System.Data.Entity
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Formatters.Binary
Imports Tortenix.Manager.DataObject

Namespace Models
    ''' <summary>
    ''' IsReference:=True lets the DataContractSerializer handle the cycle from this entry to its
    ''' user and back through tblFunctionLogs; KnownType admits tblUser into the graph.
    ''' </summary>
    <DataContract(IsReference:=True)>
    <Serializable()>
    <KnownType(GetType(tblUser))>
    Public Class tblFunctionLog
        Implements IObjectWithChangeTracker, INotifyPropertyChanged

#Region "Primitive Properties"

        Private _functionLogID As Guid
        <DataMember()>
        Public Property FunctionLogID As Guid
            Get
                Return _functionLogID
            End Get
            Set(ByVal value As Guid)
                If Object.Equals(_functionLogID, value) Then Return
                ' A tracked entry that is not Added cannot take a new key; re-assigning the same
                ' key returns earlier and never throws.
                If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then Throw New InvalidOperationException("The property '" & "FunctionLogID" & "' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                _functionLogID = value
                OnPropertyChanged("FunctionLogID")
            End Set
        End Property

        Private _functionKey As String
        <DataMember()>
        Public Property FunctionKey As String
            Get
                Return _functionKey
            End Get
            Set(ByVal value As String)
                If Object.Equals(_functionKey, value) Then Return
                ChangeTracker.RecordOriginalValue("FunctionKey", _functionKey)
                _functionKey = value
                OnPropertyChanged("FunctionKey")
            End Set
        End Property

        Private _userID As Guid
        <DataMember()>
        Public Property UserID As Guid
            Get
                Return _userID
            End Get
            Set(ByVal value As Guid)
                If Object.Equals(_userID, value) Then Return
                ChangeTracker.RecordOriginalValue("UserID", _userID)
                ' Outside deserialization, a loaded user whose UserID differs from the new value
                ' is cleared, which removes this entry from that user's tblFunctionLogs.
                If Not IsDeserializing Then
                    If tblUser IsNot Nothing AndAlso Not Object.Equals(tblUser.UserID, value) Then
                        tblUser = Nothing
                    End If
                End If
                ' FixuptblUser leaves UserID alone when the user becomes Nothing, so the value
                ' passed in is kept.
                _userID = value
                OnPropertyChanged("UserID")
            End Set
        End Property

        Private _functionCount As Integer
        <DataMember()>
        Public Property FunctionCount As Integer
            Get
                Return _functionCount
            End Get
            Set(ByVal value As Integer)
                If Object.Equals(_functionCount, value) Then Return
                ' FunctionCount is stored as given; nothing here checks its range or sign.
                ChangeTracker.RecordOriginalValue("FunctionCount", _functionCount)
                _functionCount = value
                OnPropertyChanged("FunctionCount")
            End Set
        End Property

#End Region

#Region "Navigation Properties"

        Private _tblUser As tblUser
        <DataMember()>
        Public Property tblUser As tblUser
            Get
                Return _tblUser
            End Get
            Set(ByVal value As tblUser)
                ' Reference comparison, and the field is set before FixuptblUser so the fix-up
                ' sees the new user through the property.
                If Not Object.ReferenceEquals(_tblUser, value) Then
                    Dim previousValue As tblUser = _tblUser
                    _tblUser = value
                    FixuptblUser(previousValue)
                    ' Navigation changes do not mark the entry Modified here; the UserID
                    ' assignment inside the fix-up can.
                    OnNavigationPropertyChanged("tblUser")
                End If
            End Set
        End Property

#End Region

#Region "Change Tracking"

        Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
            ' Added and Deleted states stay as they are; Unchanged and other states become
            ' Modified.
            If (Me.ChangeTracker.State <> ObjectState.Added) AndAlso (Me.ChangeTracker.State <> ObjectState.Deleted) Then
                Me.ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        Private Event PropertyChanged As PropertyChangedEventHandler _
            Implements INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' NonSerialized hides the field from binary serialization, while the DataMember property
        ''' carries the tracker for the DataContractSerializer.
        ''' </summary>
        <NonSerialized()>
        Private _changeTracker As ObjectChangeTracker
        <DataMember()>
        Public Property ChangeTracker() As ObjectChangeTracker _
            Implements IObjectWithChangeTracker.ChangeTracker
            Get
                ' Created on first read with the state-change handler attached.
                If _changeTracker Is Nothing Then
                    _changeTracker = New ObjectChangeTracker()
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                Return _changeTracker
            End Get
            Set(ByVal value As ObjectChangeTracker)
                ' The handler is moved so only the current tracker can trigger navigation
                ' clearing.
                If _changeTracker IsNot Nothing Then
                    RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                _changeTracker = value
                If _changeTracker IsNot Nothing Then
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
            End Set
        End Property

        Private Sub HandleObjectStateChanging(ByVal sender As Object, ByVal e As ObjectStateChangingEventArgs)
            ' Marking the entry Deleted detaches it from its user.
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

        <OnDeserializing()>
        Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
            ' Suspends link fixing in the UserID setter and FixuptblUser until the whole graph is
            ' read.
            Me.IsDeserializing = True
        End Sub

        <OnDeserialized()>
        Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
            Me.IsDeserializing = False
            ' Deserialized entries, Clone copies included, start with tracking on.
            Me.ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        Protected Overridable Sub ClearNavigationProperties()
            tblUser = Nothing
        End Sub
#End Region

#Region "Parent Tracker"

        Private Sub FixuptblUser(ByVal previousValue As tblUser)
            If Me.IsDeserializing Then Return
            ' Detach from the previous user's collection if it still holds this entry.
            If previousValue IsNot Nothing AndAlso previousValue.tblFunctionLogs.Contains(Me) Then
                previousValue.tblFunctionLogs.Remove(Me)
            End If

            If tblUser IsNot Nothing Then
                ' Contains prevents a duplicate entry in the same user's collection.
                If Not tblUser.tblFunctionLogs.Contains(Me) Then
                    tblUser.tblFunctionLogs.Add(Me)
                End If

                ' The navigation already points at this user, so the UserID setter finds matching
                ' keys and does not clear it.
                UserID = tblUser.UserID
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                ' Switching back to the user stored as the original cancels the change: moving
                ' from user A to B records A, and moving back to A removes that entry.
                If ChangeTracker.OriginalValues.ContainsKey("tblUser") AndAlso ChangeTracker.OriginalValues("tblUser") Is tblUser Then
                    ChangeTracker.OriginalValues.Remove("tblUser")
                Else
                    ChangeTracker.RecordOriginalValue("tblUser", previousValue)
                End If
                ' A newly linked user whose tracker is off has StartTracking called on it.
                If tblUser IsNot Nothing AndAlso Not tblUser.ChangeTracker.ChangeTrackingEnabled Then
                    tblUser.StartTracking()
                End If
            End If
        End Sub

#End Region

#Region "Dynamic Object Overrides"

        ''' <summary>
        ''' Leaves every field at its default, including a key of Guid.Empty and a Nothing
        ''' FunctionKey.
        ''' </summary>
        Public Sub New()

        End Sub

        ''' <summary>
        ''' Me. is needed because the parameters share the property names. The key is assigned
        ''' first, then each value goes through its setter; UserID is set last, and with no user
        ''' loaded its setter only stores the key and does not load the user.
        ''' </summary>
        Public Sub New(UserID As Guid, FunctionKey As String, FunctionCount As Integer)
            Me.FunctionLogID = Guid.NewGuid
            Me.FunctionKey = FunctionKey
            Me.FunctionCount = FunctionCount
            Me.UserID = UserID

        End Sub

        ''' <summary>
        ''' The tracking interface identifies the entry by FunctionLogID, which is Guid.Empty after
        ''' the parameterless constructor.
        ''' </summary>
        Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
            Return Me.FunctionLogID
        End Function

        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return "Function Log"
        End Function

        ''' <summary>
        ''' A new list each call, without the key or the navigation.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            Dim DataboundProperties As New List(Of String)

            DataboundProperties.Add("FunctionKey")
            DataboundProperties.Add("UserID")
            DataboundProperties.Add("FunctionCount")

            Return DataboundProperties
        End Function

        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
            ' Case-insensitive; only "userid" maps to tblUser, other names give Nothing, and
            ' Nothing throws at ToLower.
            Select Case ForeignKeyPropertyName.ToLower
                Case "userid"
                    Return GetType(tblUser)
            End Select

            Return Nothing
        End Function

        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            ' Matches the tblUser collection name used by FixuptblUser.
            Return "tblFunctionLogs"
        End Function

        ''' <summary>
        ''' Returns False for every entity, since the entry holds no child collections; a Nothing
        ''' argument throws at GetType.
        ''' </summary>
        Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
            Dim EntityType As Type = Entity.GetType

            Return False
        End Function

        ''' <summary>
        ''' Returns False for every entity, as above.
        ''' </summary>
        Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
            Dim EntityType As Type = Entity.GetType

            Return False
        End Function

        ''' <summary>
        ''' Deep copy through a DataContractSerializer round trip in memory; the constructor is not
        ''' run, so the copy keeps FunctionLogID and gets tracking enabled by OnDeserializedMethod.
        ''' </summary>
        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            Dim dcs As New DataContractSerializer(GetType(tblFunctionLog))

            Using ms As New IO.MemoryStream
                dcs.WriteObject(ms, Me)
                ' Rewinds the stream so ReadObject starts at the written data.
                ms.Position = 0
                Return CType(dcs.ReadObject(ms), tblFunctionLog)
            End Using
        End Function

#End Region

    End Class

End Namespace
