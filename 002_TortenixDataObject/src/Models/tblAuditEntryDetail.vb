' Holds one detail row of an audit entry as a self-tracking entity: a Guid key, a link to its
' parent entry as both a foreign key and an object reference, a byte position, three strings and
' two optional Guids. Each scalar setter records the old value with the change tracker and raises
' PropertyChanged, which also moves an Unchanged or Modified object to Modified. Setting the
' parent reference runs FixuptblAuditEntry, which keeps the parent's tblAuditEntryDetails
' collection and AuditEntryID in step. Serializer callbacks suspend that fixup during
' deserialization and switch tracking on afterwards, and Clone relies on them.
Imports System.ComponentModel
Imports System.Data.Objects.ObjectContext
Imports System.Data.Objects.DataClasses


Imports Tortenix.DataObject.Managers
Imports System.Runtime.Serialization

Namespace Models

    <Serializable()> _
    <DataContract(IsReference:=True)> _
    <KnownType(GetType(tblAuditEntry))> _
    Public Class tblAuditEntryDetail
        Implements IObjectWithChangeTracker
        Implements INotifyPropertyChanged

        ''' <summary>
        ''' Values go through the property setters, so each setter's equality check decides whether
        ''' anything is recorded. Position 0 already equals the Byte field's default and changes
        ''' nothing. Each empty narrative differs from the field's initial Nothing, so it passes
        ''' through RecordOriginalValue and OnPropertyChanged. The first setter reads ChangeTracker,
        ''' and that read creates the tracker.
        ''' </summary>
        Public Sub New()
            Me.AuditEntryDetailID = Guid.NewGuid
            Me.AuditEntryID = Nothing
            Me.Narrative1 = ""
            Me.Narrative2 = ""
            Me.Narrative3 = ""

            Me.Position = 0
        End Sub

        Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
            Return Me._auditEntryDetailID
        End Function

        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return "Audit Entry Detail"
        End Function

        ''' <summary>
        ''' Builds a new list on each call, naming the scalar columns other than the
        ''' AuditEntryDetailID key; the tblAuditEntry reference and the tracker are not listed.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            Dim varList As New List(Of String)
            varList.Add("AuditEntryID")
            varList.Add("Position")
            varList.Add("Narrative1")
            varList.Add("Narrative2")
            varList.Add("Narrative3")
            varList.Add("Narrative2ID")
            varList.Add("Narrative3ID")

            Return varList
        End Function

        ''' <summary>
        ''' Matching ignores case, so "AuditEntryID" and "auditentryid" both give tblAuditEntry. Any
        ''' other name gives Nothing, and a Nothing argument throws NullReferenceException at
        ''' ToLower.
        ''' </summary>
        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType

            Select Case ForeignKeyPropertyName.ToLower
                Case "auditentryid"
                    Return GetType(tblAuditEntry)
            End Select

            Return Nothing

        End Function

        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return "tblAuditEntryDetails"
        End Function

        Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection

            Dim varEntityType As Type

            varEntityType = Entity.GetType

            Return False

        End Function

        Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection

            Dim varEntityType As Type

            varEntityType = Entity.GetType

            Return False
        End Function

        ''' <summary>
        ''' Copies by a DataContractSerializer round trip through memory. IsReference keeps shared
        ''' objects shared, and the KnownType attribute lets a linked tblAuditEntry be written too,
        ''' so the clone holds new copies of the reachable objects. Reading the copy runs the
        ''' OnDeserializing and OnDeserialized callbacks, so the clone skips fixup while it is built
        ''' and ends with tracking enabled.
        ''' </summary>
        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            Dim ser As System.Runtime.Serialization.DataContractSerializer = New System.Runtime.Serialization.DataContractSerializer(GetType(tblAuditEntryDetail))

            Using ms As System.IO.MemoryStream = New System.IO.MemoryStream()
                ser.WriteObject(ms, Me)
                ' WriteObject leaves the stream at its end, so it must be rewound before
                ' ReadObject can find the data.
                ms.Position = 0
                Return CType(ser.ReadObject(ms), tblAuditEntryDetail)
            End Using
        End Function

        <DataMember()> _
        Public Property AuditEntryDetailID() As Guid

            Get
                Return Me._auditEntryDetailID
            End Get
            Set(ByVal value As Guid)
                ' A different key is accepted only while tracking is off or the object is still
                ' Added. For a tracked object in any other state it throws before the field is
                ' touched.
                If Not Object.Equals(Me._auditEntryDetailID, value) Then
                    If (Me.ChangeTracker.ChangeTrackingEnabled AndAlso Me.ChangeTracker.State <> ObjectState.Added) Then
                        Throw New InvalidOperationException("The property 'AuditEntryDetailID' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    Me._auditEntryDetailID = value
                    Me.OnPropertyChanged("AuditEntryDetailID")
                End If
            End Set
        End Property
        Private _auditEntryDetailID As Guid


        <DataMember()> _
        Public Property AuditEntryID() As Guid

            Get
                Return Me._auditEntryID
            End Get
            Set(ByVal value As Guid)
                ' When the new key differs from the linked tblAuditEntry's key, the reference is
                ' cleared before the field is stored, so the reference and the key do not
                ' disagree. Clearing it runs FixuptblAuditEntry, which takes this detail out of
                ' the old entry's collection. The step is skipped during deserialization, where
                ' the serializer fills both members itself.
                If (Object.Equals(Me._auditEntryID, value) = False) Then
                    Me.ChangeTracker.RecordOriginalValue("AuditEntryID", Me._auditEntryID)
                    If (Me.IsDeserializing = False) Then
                        If (Me.tblAuditEntry IsNot Nothing AndAlso Object.Equals(Me.tblAuditEntry.AuditEntryID, value) = False) Then
                            Me.tblAuditEntry = Nothing
                        End If
                    End If
                    Me._auditEntryID = value
                    Me.OnPropertyChanged("AuditEntryID")
                End If
            End Set
        End Property
        Private _auditEntryID As Guid


        ''' <summary>
        ''' A Byte, so Position holds 0 to 255.
        ''' </summary>
        <DataMember()> _
        Public Property Position() As Byte

            Get
                Return Me._position
            End Get
            Set(ByVal value As Byte)
                If (Object.Equals(Me._position, value) = False) Then
                    Me.ChangeTracker.RecordOriginalValue("Position", Me._position)
                    Me._position = value
                    Me.OnPropertyChanged("Position")
                End If
            End Set
        End Property
        Private _position As Byte


        <DataMember()> _
        Public Property Narrative1() As String

            Get
                Return Me._narrative1
            End Get
            Set(ByVal value As String)
                If (Object.Equals(Me._narrative1, value) = False) Then
                    Me.ChangeTracker.RecordOriginalValue("Narrative1", Me._narrative1)
                    Me._narrative1 = value
                    Me.OnPropertyChanged("Narrative1")
                End If
            End Set
        End Property
        Private _narrative1 As String


        <DataMember()> _
        Public Property Narrative2() As String

            Get
                Return Me._narrative2
            End Get
            Set(ByVal value As String)
                If (Object.Equals(Me._narrative2, value) = False) Then
                    Me.ChangeTracker.RecordOriginalValue("Narrative2", Me._narrative2)
                    Me._narrative2 = value
                    Me.OnPropertyChanged("Narrative2")
                End If
            End Set
        End Property
        Private _narrative2 As String


        <DataMember()> _
        Public Property Narrative3() As String

            Get
                Return Me._narrative3
            End Get
            Set(ByVal value As String)
                If (Object.Equals(Me._narrative3, value) = False) Then
                    Me.ChangeTracker.RecordOriginalValue("Narrative3", Me._narrative3)
                    Me._narrative3 = value
                    Me.OnPropertyChanged("Narrative3")
                End If
            End Set
        End Property
        Private _narrative3 As String


        ''' <summary>
        ''' Object.Equals compares the boxed Nullable values, so Nothing to Nothing is no change,
        ''' while Nothing to a Guid, or back, is recorded like any other change.
        ''' </summary>
        <DataMember()> _
        Public Property Narrative2ID() As Nullable(Of Guid)

            Get
                Return Me._narrative2ID
            End Get
            Set(ByVal value As Nullable(Of Guid))
                If (Object.Equals(Me._narrative2ID, value) = False) Then
                    Me.ChangeTracker.RecordOriginalValue("Narrative2ID", Me._narrative2ID)
                    Me._narrative2ID = value
                    Me.OnPropertyChanged("Narrative2ID")
                End If
            End Set
        End Property
        Private _narrative2ID As Nullable(Of Guid)


        <DataMember()> _
        Public Property Narrative3ID() As Nullable(Of Guid)

            Get
                Return Me._narrative3ID
            End Get
            Set(ByVal value As Nullable(Of Guid))
                If (Object.Equals(Me._narrative3ID, value) = False) Then
                    Me.ChangeTracker.RecordOriginalValue("Narrative3ID", Me._narrative3ID)
                    Me._narrative3ID = value
                    Me.OnPropertyChanged("Narrative3ID")
                End If
            End Set
        End Property
        Private _narrative3ID As Nullable(Of Guid)


        <DataMember()> _
        Public Property tblAuditEntry() As tblAuditEntry

            Get
                Return Me._tblAuditEntry
            End Get
            Set(ByVal value As tblAuditEntry)
                ' Compared by reference, not by key, so assigning a different object with the same
                ' AuditEntryID still runs the fixup. The new value is stored before
                ' FixuptblAuditEntry runs, because the fixup reads the new parent from the
                ' property and gets the old one only through previousValue.
                If (Object.ReferenceEquals(Me._tblAuditEntry, value) = False) Then
                    Dim previousValue As tblAuditEntry = Me._tblAuditEntry
                    Me._tblAuditEntry = value
                    Me.FixuptblAuditEntry(previousValue)
                    Me.OnNavigationPropertyChanged("tblAuditEntry")
                End If
            End Set
        End Property
        Private _tblAuditEntry As tblAuditEntry

        Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
            ' Only Unchanged or Modified objects end up Modified, so an Added object is not turned
            ' into Modified and a Deleted object is not revived by later edits.
            If ((Me.ChangeTracker.State <> ObjectState.Added) _
                        AndAlso (Me.ChangeTracker.State <> ObjectState.Deleted)) Then
                Me.ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub


        ''' <summary>
        ''' Raises PropertyChanged only and leaves the state alone; a state change follows only if
        ''' the fixup then changes AuditEntryID.
        ''' </summary>
        Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub


        Private Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        <NonSerialized()> _
        Private _changeTracker As ObjectChangeTracker

        ''' <summary>
        ''' Reading the property always returns a tracker, because the getter creates one on first
        ''' read. The setter moves the ObjectStateChanging handler from the old tracker to the new
        ''' one, so only the current tracker reaches HandleObjectStateChanging. Setting Nothing
        ''' leaves the field empty until the next read creates a fresh tracker.
        ''' </summary>
        <DataMember()> _
        Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Set(ByVal value As ObjectChangeTracker)
                If _changeTracker IsNot Nothing Then
                    RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                _changeTracker = value
                If _changeTracker IsNot Nothing Then
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
            End Set
            Get
                If _changeTracker Is Nothing Then
                    _changeTracker = New ObjectChangeTracker()
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                Return _changeTracker
            End Get
        End Property

        ''' <summary>
        ''' On a switch to Deleted, the parent reference is dropped, and through the fixup this
        ''' detail leaves its entry's tblAuditEntryDetails.
        ''' </summary>
        Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
            If e.NewState = ObjectState.Deleted Then
                ClearNavigationProperties()
            End If
        End Sub

        Private _isDeserializing As Boolean

        Protected Property IsDeserializing() As Boolean
            Get
                Return Me._isDeserializing
            End Get
            Private Set(ByVal value As Boolean)
                Me._isDeserializing = value
            End Set
        End Property

        <OnDeserializing()> _
        Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
            _isDeserializing = True
        End Sub


        ''' <summary>
        ''' The flag is cleared first so fixups resume. Reading ChangeTracker then creates a tracker
        ''' if none was read, and enabling it means later edits of the deserialized object are
        ''' recorded.
        ''' </summary>
        <OnDeserialized()> _
        Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
            _isDeserializing = False
            ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        Protected Overridable Sub ClearNavigationProperties()
            Me.tblAuditEntry = Nothing
        End Sub

        ''' <summary>
        ''' Keeps both sides of the link in step after the reference changes. This detail leaves the
        ''' previous entry's collection, joins the new one at most once thanks to the Contains
        ''' check, and copies the new entry's AuditEntryID into its foreign key. Clearing the
        ''' reference leaves AuditEntryID as it was.
        ''' </summary>
        Private Sub FixuptblAuditEntry(ByVal previousValue As tblAuditEntry)
            If Me.IsDeserializing Then
                Return
            End If
            If (previousValue IsNot Nothing AndAlso previousValue.tblAuditEntryDetails.Contains(Me)) Then
                previousValue.tblAuditEntryDetails.Remove(Me)
            End If
            If (Me.tblAuditEntry IsNot Nothing) Then
                If (Not Me.tblAuditEntry.tblAuditEntryDetails.Contains(Me)) Then
                    Me.tblAuditEntry.tblAuditEntryDetails.Add(Me)
                End If
                Me.AuditEntryID = Me.tblAuditEntry.AuditEntryID
            End If
            ' While tracking, a move back to the recorded original entry drops that record instead
            ' of adding one. For example, if moving from A to B recorded A, moving back to A finds
            ' A stored and removes it. A newly linked entry that is not yet tracked starts
            ' tracking so its changes are recorded too.
            If (Me.ChangeTracker.ChangeTrackingEnabled) Then
                If (Me.ChangeTracker.OriginalValues.ContainsKey("tblAuditEntry") _
                            AndAlso (Me.ChangeTracker.OriginalValues("tblAuditEntry") Is Me.tblAuditEntry)) Then
                    Me.ChangeTracker.OriginalValues.Remove("tblAuditEntry")
                Else
                    Me.ChangeTracker.RecordOriginalValue("tblAuditEntry", previousValue)
                End If
                If (Me.tblAuditEntry IsNot Nothing AndAlso Not Me.tblAuditEntry.ChangeTracker.ChangeTrackingEnabled) Then
                    Me.tblAuditEntry.StartTracking()
                End If
            End If
        End Sub
    End Class

End Namespace
