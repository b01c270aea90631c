' Holds one calendar exclusion row as a self-tracking entity. It has a Guid key, a start date,
' optional contact, provision type and group keys, a global flag, and object links to the parent
' contact and provision type. Each primitive setter records the old value in the shared
' ObjectChangeTracker and marks the entity Modified through OnPropertyChanged. The foreign-key
' setters and the navigation setters keep each other in step: a changed key drops a parent whose
' key no longer matches, and an assigned parent supplies its key and moves this row between the
' parents' tblCalendarExcludeDates collections.
Imports System.Data.Entity
Imports System.ComponentModel
Imports System.ComponentModel.DataAnnotations
Imports System.Runtime.Serialization
Imports System.ComponentModel.DataAnnotations.Schema
Imports Tortenix.Manager.DataObject


Namespace Models

    <DataContract(IsReference:=True)>
    <Serializable()>
    <KnownType(GetType(tblProvisionType))> _
    <KnownType(GetType(tblContact))> _
    Public Class tblCalendarExcludeDate
        Implements IObjectWithChangeTracker, INotifyPropertyChanged

        ''' <summary>
        ''' Only the key assignment changes anything here. FromDate already defaults to
        ''' DateTime.MinValue and ContactID to Nothing, so those setters find equal values and
        ''' return without recording.
        ''' </summary>
        Public Sub New()
            Me.CalendarExcludeDate = System.Guid.NewGuid()
            Me.FromDate = DateTime.MinValue
            Me.ContactID = Nothing
        End Sub

        Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
            Return _calendarExcludeDate
        End Function

        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return "Calendar Exclude Date"
        End Function

        ''' <summary>
        ''' Lists the five editable columns; the key and both navigation properties are left out.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            Dim Ret As New List(Of String)

            Ret.Add("ContactID")
            Ret.Add("FromDate")
            Ret.Add("ProvisionType")
            Ret.Add("IsGlobal")
            Ret.Add("GroupID")

            Return Ret
        End Function

        ''' <summary>
        ''' Matching ignores case, so 'ContactID' and 'contactid' both give tblContact. GroupID and
        ''' unknown names give Nothing, and a Nothing argument throws on ToLower.
        ''' </summary>
        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As System.Type Implements IObjectWithChangeTracker.GetParentEntityType
            Select Case ForeignKeyPropertyName.ToLower()
                Case "provisiontype"
                    Return GetType(tblProvisionType)
                Case "contactid"
                    Return GetType(tblContact)
            End Select

            Return Nothing

        End Function

        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return "tblCalendarExcludeDates"
        End Function

        ''' <summary>
        ''' Returns False for any entity passed in and changes nothing; RemoveEntityFromCollection
        ''' below behaves the same way.
        ''' </summary>
        Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
            Dim ChildClass As Type = Entity.GetType

            Return False
        End Function

        Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
            Dim ChildClass As Type = Entity.GetType

            Return False
        End Function

        ''' <summary>
        ''' Makes a deep copy by writing this object to a memory stream and reading it back.
        ''' Navigation properties are data members and the contract keeps references, so linked
        ''' parents are copied as new instances as well. The copy's OnDeserializedMethod turns its
        ''' tracking on, after which its key can change only while it is Added.
        ''' </summary>
        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            Dim serializer As New DataContractSerializer(GetType(tblCalendarExcludeDate))

            Using ms As New IO.MemoryStream()
                serializer.WriteObject(ms, Me)
                ms.Position = 0
                Return DirectCast(serializer.ReadObject(ms), tblCalendarExcludeDate)
            End Using
        End Function

#Region "Primitive Properties"

        <DataMember()> _
        Public Property CalendarExcludeDate As System.Guid
            Get
                Return _calendarExcludeDate
            End Get
            Set(ByVal value As System.Guid)
                ' The key can change only when tracking is off or the entity is still Added; any
                ' other tracked entity throws rather than store a new Guid.
                If Not Object.Equals(_calendarExcludeDate, value) Then
                    If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                        Throw New InvalidOperationException("The property 'CalendarExcludeDate' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    _calendarExcludeDate = value
                    OnPropertyChanged("CalendarExcludeDate")
                End If
            End Set
        End Property
        Private _calendarExcludeDate As System.Guid

        <DataMember()> _
        Public Property ContactID As Nullable(Of Global.System.Guid)
            Get
                Return _contactID
            End Get
            Set(ByVal value As Nullable(Of Global.System.Guid))
                If Not Object.Equals(_contactID, value) Then
                    ChangeTracker.RecordOriginalValue("ContactID", _contactID)
                    ' Outside deserialization, a key that no longer matches the loaded tblContact
                    ' drops that link. FixuptblContact then removes this row from the contact's
                    ' collection before the new key is stored below.
                    If Not IsDeserializing Then
                        If tblContact IsNot Nothing Then
                            If Not Object.Equals(tblContact.ContactID, value) Then
                                tblContact = Nothing
                            End If
                        End If
                    End If
                    _contactID = value
                    OnPropertyChanged("ContactID")
                End If
            End Set
        End Property
        Private _contactID As Nullable(Of Global.System.Guid)

        <DataMember()> _
        Public Property FromDate As Date
            Get
                Return _fromDate
            End Get
            Set(ByVal value As Date)
                If Not Object.Equals(_fromDate, value) Then
                    ChangeTracker.RecordOriginalValue("FromDate", _fromDate)
                    _fromDate = value
                    OnPropertyChanged("FromDate")
                End If
            End Set
        End Property
        Private _fromDate As Date

        <DataMember()> _
        Public Property ProvisionType As Nullable(Of Global.System.Guid)
            Get
                Return _provisionType
            End Get
            Set(ByVal value As Nullable(Of Global.System.Guid))
                If Not Object.Equals(_provisionType, value) Then
                    ChangeTracker.RecordOriginalValue("ProvisionType", _provisionType)
                    ' Example: ProvisionType is Y with a linked parent for Y, and X is assigned.
                    ' The link is cleared and FixuptblProvisionType runs a nested ProvisionType =
                    ' Nothing, which stores Nothing. Control then returns here and stores X, so X
                    ' is the final value.
                    If Not IsDeserializing Then
                        If tblProvisionType IsNot Nothing Then
                            If Not Object.Equals(tblProvisionType.ProvisionType, value) Then
                                tblProvisionType = Nothing
                            End If
                        End If
                    End If
                    _provisionType = value
                    OnPropertyChanged("ProvisionType")
                End If
            End Set
        End Property
        Private _provisionType As Nullable(Of Global.System.Guid)

        <DataMember()> _
        Public Property IsGlobal As Boolean
            Get
                Return _isGlobal
            End Get
            Set(ByVal value As Boolean)
                If Not Object.Equals(_isGlobal, value) Then
                    ChangeTracker.RecordOriginalValue("IsGlobal", _isGlobal)
                    _isGlobal = value
                    OnPropertyChanged("IsGlobal")
                End If
            End Set
        End Property
        Private _isGlobal As Boolean

        <DataMember()> _
        Public Property GroupID As Nullable(Of Global.System.Guid)
            Get
                Return _groupID
            End Get
            Set(ByVal value As Nullable(Of Global.System.Guid))
                If Not Object.Equals(_groupID, value) Then
                    ChangeTracker.RecordOriginalValue("GroupID", _groupID)
                    _groupID = value
                    OnPropertyChanged("GroupID")
                End If
            End Set
        End Property
        Private _groupID As Nullable(Of Global.System.Guid)

#End Region

#Region "Navigation Properties"

        <DataMember()> _
        Public Property tblProvisionType As tblProvisionType
            Get
                Return _tblProvisionType
            End Get
            Set(ByVal value As tblProvisionType)
                ' Comparison is by reference, so assigning a different object with the same key
                ' still runs the fixup.
                If Not Object.ReferenceEquals(_tblProvisionType, value) Then
                    Dim previousValue As tblProvisionType = _tblProvisionType
                    ' The field is set before the fixup. When the fixup copies the parent's key
                    ' into ProvisionType, that setter then sees a matching link and keeps it.
                    _tblProvisionType = value
                    FixuptblProvisionType(previousValue)
                    ' A navigation change alone does not mark the entity Modified; the state
                    ' changes only if the fixup alters the foreign key.
                    OnNavigationPropertyChanged("tblProvisionType")
                End If
            End Set
        End Property
        Private _tblProvisionType As tblProvisionType

        <DataMember()> _
        Public Property tblContact As tblContact
            Get
                Return _tblContact
            End Get
            Set(ByVal value As tblContact)
                If Not Object.ReferenceEquals(_tblContact, value) Then
                    Dim previousValue As tblContact = _tblContact
                    _tblContact = value
                    FixuptblContact(previousValue)
                    OnNavigationPropertyChanged("tblContact")
                End If
            End Set
        End Property
        Private _tblContact As tblContact

#End Region

#Region "ChangeTracking"

        Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
            ' Example: an Unchanged entity becomes Modified on any primitive change, while Added
            ' and Deleted entities keep their state.
            If ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted Then
                ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' Declared Private, so listeners reach it only through INotifyPropertyChanged.
        ''' </summary>
        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        <DataMember()> _
        Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get
                ' The tracker is created lazily on first use, including from the constructor's key
                ' assignment, and is wired to HandleObjectStateChanging as soon as it exists.
                If _changeTracker Is Nothing Then
                    _changeTracker = New ObjectChangeTracker()
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                Return _changeTracker
            End Get
            Set(value As ObjectChangeTracker)
                ' The handler moves from the old tracker to the new one, so a replaced tracker no
                ' longer clears this entity's links on deletion.
                If _changeTracker IsNot Nothing Then
                    RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                _changeTracker = value
                If _changeTracker IsNot Nothing Then
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
            End Set
        End Property
        <NonSerialized()> _
        Private _changeTracker As ObjectChangeTracker

        Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
            ' On deletion both links are cleared. Through the fixups, this removes the row from
            ' both parents' collections and, with skipKeys at its default False, sets ContactID
            ' and ProvisionType to Nothing.
            If e.NewState = ObjectState.Deleted Then
                ClearNavigationProperties()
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

        <System.Runtime.Serialization.OnDeserializing()> _
        Public Sub OnDeserializingMethod(context As StreamingContext)
            ' This runs before any member is read, so key setters leave links alone and the fixups
            ' return early whatever order the serializer fills members in.
            IsDeserializing = True
        End Sub

        <System.Runtime.Serialization.OnDeserialized()> _
        Public Sub OnDeserializedMethod(context As StreamingContext)
            IsDeserializing = False
            ' Tracking is enabled only after every member is in place, so values restored during
            ' reading are not recorded as changes.
            ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        Protected Overridable Sub ClearNavigationProperties()
            tblProvisionType = Nothing
            tblContact = Nothing
        End Sub

        ''' <summary>
        ''' skipKeys lets a caller clear the link but keep the foreign key. Every call here passes
        ''' the default False, so a cleared link also clears ProvisionType.
        ''' </summary>
        Private Sub FixuptblProvisionType(ByVal previousValue As tblProvisionType, Optional ByVal skipKeys As Boolean = False)
            If IsDeserializing Then Return
            If previousValue IsNot Nothing AndAlso previousValue.tblCalendarExcludeDates.Contains(Me) Then
                previousValue.tblCalendarExcludeDates.Remove(Me)
            End If

            If tblProvisionType IsNot Nothing Then
                If Not tblProvisionType.tblCalendarExcludeDates.Contains(Me) Then
                    tblProvisionType.tblCalendarExcludeDates.Add(Me)
                End If

                ProvisionType = tblProvisionType.ProvisionType
            ElseIf Not skipKeys Then
                ProvisionType = Nothing
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                ' If the link is back to the object stored as its original, the entry is dropped
                ' because nothing has changed; otherwise the previous object is recorded. Example:
                ' A replaced by B records A, and setting A again finds A stored and removes the
                ' entry.
                If ChangeTracker.OriginalValues.ContainsKey("tblProvisionType") AndAlso ChangeTracker.OriginalValues("tblProvisionType") Is tblProvisionType Then
                    ChangeTracker.OriginalValues.Remove("tblProvisionType")
                Else
                    ChangeTracker.RecordOriginalValue("tblProvisionType", previousValue)
                End If
                ' A newly linked parent that is not yet tracked has tracking started, so its own
                ' later changes are recorded too.
                If tblProvisionType IsNot Nothing AndAlso Not tblProvisionType.ChangeTracker.ChangeTrackingEnabled Then
                    tblProvisionType.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Follows the same steps as FixuptblProvisionType for the contact link and ContactID.
        ''' </summary>
        Private Sub FixuptblContact(ByVal previousValue As tblContact, Optional ByVal skipKeys As Boolean = False)
            If IsDeserializing Then Return
            If previousValue IsNot Nothing AndAlso previousValue.tblCalendarExcludeDates.Contains(Me) Then
                previousValue.tblCalendarExcludeDates.Remove(Me)
            End If

            If tblContact IsNot Nothing Then
                If Not tblContact.tblCalendarExcludeDates.Contains(Me) Then
                    tblContact.tblCalendarExcludeDates.Add(Me)
                End If

                ContactID = tblContact.ContactID
            ElseIf Not skipKeys Then
                ContactID = Nothing
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblContact") AndAlso ChangeTracker.OriginalValues("tblContact") Is tblContact Then
                    ChangeTracker.OriginalValues.Remove("tblContact")
                Else
                    ChangeTracker.RecordOriginalValue("tblContact", previousValue)
                End If
                If tblContact IsNot Nothing AndAlso Not tblContact.ChangeTracker.ChangeTrackingEnabled Then
                    tblContact.StartTracking()
                End If
            End If
        End Sub

#End Region

    End Class
End Namespace
