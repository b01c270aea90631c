' Holds one online application as a change-tracked entity that DataContractSerializer can write
' and read: a Guid key, an application timestamp and status, debtor contact and address fields, DD
' fields, and a lazily created collection of tblOnlineApplicationLine children. Each primitive
' setter except the key's compares the old and new values, passes the old one to
' ChangeTracker.RecordOriginalValue, stores the new one and calls OnPropertyChanged, which marks
' the tracker Modified and raises PropertyChanged. Adding lines to the collection or removing them
' fires FixuptblOnlineApplicationLines, which keeps each line's back-reference in step and reports
' the change while tracking is enabled. Deserialization suspends that fixup through
' IsDeserializing and turns tracking on once it completes.
Imports System
Imports System.Collections.Generic
Imports System.Collections.Specialized
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.IO
Imports Tortenix.Manager.DataObject

Namespace Models
''' <summary>
''' IsReference:=True makes DataContractSerializer keep object identity, so the lines' references
''' back to this application are written as references instead of being nested again. KnownType lets
''' tblOnlineApplicationLine objects appear in the serialized graph.
''' </summary>
<Serializable()>
<DataContract(IsReference:=True)>
<KnownType(GetType(tblOnlineApplicationLine))>
Public Class tblOnlineApplication
    Implements IObjectWithChangeTracker, INotifyPropertyChanged

    ''' <summary>
    ''' Backing field for the key; EntityKey returns it directly, and the OnlineApplicationID setter
    ''' guards changes to it.
    ''' </summary>
    Private _onlineApplicationID As Guid
    Private _applicationDateTime As Date
    Private _status As String
    Private _zendevioContactID As Guid
    Private _debtorTitle As String
    Private _debtorFirstName As String
    Private _debtorLastName As String
    Private _debtorAddressLine1 As String
    Private _debtorAddressLine2 As String
    Private _debtorTown As String
    Private _debtorCounty As String
    Private _debtorPostCode As String
    Private _debtorEmail As String
    Private _dDEnabled As Boolean
    Private _dDSortCode As String
    Private _dDAccountNo As String
    Private _dDAccountName As String
    Private _debtorLandline As String
    Private _debtorMobile As String

#Region "Entity Methods"

    ''' <summary>
    ''' Reads the field directly, bypassing the property getter; nothing else is computed.
    ''' </summary>
    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
        Return _onlineApplicationID
    End Function

    ''' <summary>
    ''' A fixed label shared by every instance, not a value taken from the record.
    ''' </summary>
    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return "Online Application"
    End Function

    ''' <summary>
    ''' Builds a new list on each call, so a caller can change it without affecting later calls. It
    ''' holds the 18 primitive properties whose setters call RecordOriginalValue, and leaves out the
    ''' key, the child collection and ChangeTracker. A primitive property added later must be added
    ''' here by hand to appear in the list.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        Dim propertyList As New List(Of String)()
        propertyList.Add("ApplicationDateTime")
        propertyList.Add("Status")
        propertyList.Add("ZendevioContactID")
        propertyList.Add("DebtorTitle")
        propertyList.Add("DebtorFirstName")
        propertyList.Add("DebtorLastName")
        propertyList.Add("DebtorAddressLine1")
        propertyList.Add("DebtorAddressLine2")
        propertyList.Add("DebtorTown")
        propertyList.Add("DebtorCounty")
        propertyList.Add("DebtorPostCode")
        propertyList.Add("DebtorEmail")
        propertyList.Add("DDEnabled")
        propertyList.Add("DDSortCode")
        propertyList.Add("DDAccountNo")
        propertyList.Add("DDAccountName")
        propertyList.Add("DebtorLandline")
        propertyList.Add("DebtorMobile")
        Return propertyList
    End Function

    ''' <summary>
    ''' Returns Nothing for any argument, since this class has no parent reference, only a child
    ''' collection. A Nothing argument throws NullReferenceException at ToLower before the return is
    ''' reached.
    ''' </summary>
    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
        Dim foreignKeyName As String = ForeignKeyPropertyName.ToLower()
        Return Nothing
    End Function

    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return ""
    End Function

    ''' <summary>
    ''' The Type equality test matches only the exact tblOnlineApplicationLine type, so a derived
    ''' type returns False. Adding through the property lets the collection's CollectionChanged
    ''' handler set the line's parent. Passing Nothing throws at GetType.
    ''' </summary>
    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
        Dim entityType As Type = Entity.GetType()
        If entityType = GetType(tblOnlineApplicationLine) Then
            tblOnlineApplicationLines.Add(CType(Entity, tblOnlineApplicationLine))
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Returns True for any matching type, even when the line was not in the collection, because
    ''' the result of Remove is not checked.
    ''' </summary>
    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        Dim entityType As Type = Entity.GetType()
        If entityType = GetType(tblOnlineApplicationLine) Then
            tblOnlineApplicationLines.Remove(CType(Entity, tblOnlineApplicationLine))
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Deep-copies by writing the object graph to memory and reading it back. The child lines and
    ''' the ChangeTracker are DataMembers, so they are copied too, and OnDeserializedMethod runs on
    ''' the copy and turns its tracking on.
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        Dim serializer As New DataContractSerializer(GetType(tblOnlineApplication))
        Using stream As New MemoryStream()
            serializer.WriteObject(stream, Me)
            ' Rewinds the stream so ReadObject starts at the first written byte; without this the
            ' read would begin at the end of the data.
            stream.Position = 0
            Return CType(serializer.ReadObject(stream), tblOnlineApplication)
        End Using
    End Function

#End Region

#Region "Primitive Properties"

    <DataMember()>
    Public Property OnlineApplicationID() As Guid
        Get
            Return _onlineApplicationID
        End Get
        Set(value As Guid)
            ' With two arguments, Equals here is Object.Equals, which compares the boxed Guid
            ' values. Assigning the current value therefore does nothing: no check, no state
            ' change and no event.
            If Not Equals(_onlineApplicationID, value) Then
                ' Once tracking is on, the key may change only while the object is Added. For
                ' example, a tracked record in state Modified throws here, while a tracked Added
                ' record, or any untracked one, can take a new Guid. Unlike the other setters,
                ' this one records no original value.
                If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                    Throw New InvalidOperationException("The property 'OnlineApplicationID' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                _onlineApplicationID = value
                OnPropertyChanged("OnlineApplicationID")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property ApplicationDateTime() As Date
        Get
            Return _applicationDateTime
        End Get
        Set(value As Date)
            If Not Equals(_applicationDateTime, value) Then
                ' Called before the assignment, so the value handed to the tracker is the one
                ' being replaced.
                ChangeTracker.RecordOriginalValue("ApplicationDateTime", _applicationDateTime)
                _applicationDateTime = value
                OnPropertyChanged("ApplicationDateTime")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property Status() As String
        Get
            Return _status
        End Get
        Set(value As String)
            ' Object.Equals compares string contents, and Nothing never equals a non-Nothing
            ' string, so replacing Nothing with any string counts as a change and marks the object
            ' Modified.
            If Not Equals(_status, value) Then
                ChangeTracker.RecordOriginalValue("Status", _status)
                _status = value
                OnPropertyChanged("Status")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property ZendevioContactID() As Guid
        Get
            Return _zendevioContactID
        End Get
        Set(value As Guid)
            ' Only a Guid is stored here. No navigation property is tied to it, so unlike the
            ' foreign-key setters in tblOnlineApplicationAddOn, no reference is cleared.
            If Not Equals(_zendevioContactID, value) Then
                ChangeTracker.RecordOriginalValue("ZendevioContactID", _zendevioContactID)
                _zendevioContactID = value
                OnPropertyChanged("ZendevioContactID")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property DebtorTitle() As String
        Get
            Return _debtorTitle
        End Get
        Set(value As String)
            If Not Equals(_debtorTitle, value) Then
                ChangeTracker.RecordOriginalValue("DebtorTitle", _debtorTitle)
                _debtorTitle = value
                OnPropertyChanged("DebtorTitle")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property DebtorFirstName() As String
        Get
            Return _debtorFirstName
        End Get
        Set(value As String)
            If Not Equals(_debtorFirstName, value) Then
                ChangeTracker.RecordOriginalValue("DebtorFirstName", _debtorFirstName)
                _debtorFirstName = value
                OnPropertyChanged("DebtorFirstName")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property DebtorLastName() As String
        Get
            Return _debtorLastName
        End Get
        Set(value As String)
            If Not Equals(_debtorLastName, value) Then
                ChangeTracker.RecordOriginalValue("DebtorLastName", _debtorLastName)
                _debtorLastName = value
                OnPropertyChanged("DebtorLastName")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property DebtorAddressLine1() As String
        Get
            Return _debtorAddressLine1
        End Get
        Set(value As String)
            If Not Equals(_debtorAddressLine1, value) Then
                ChangeTracker.RecordOriginalValue("DebtorAddressLine1", _debtorAddressLine1)
                _debtorAddressLine1 = value
                OnPropertyChanged("DebtorAddressLine1")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property DebtorAddressLine2() As String
        Get
            Return _debtorAddressLine2
        End Get
        Set(value As String)
            If Not Equals(_debtorAddressLine2, value) Then
                ChangeTracker.RecordOriginalValue("DebtorAddressLine2", _debtorAddressLine2)
                _debtorAddressLine2 = value
                OnPropertyChanged("DebtorAddressLine2")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property DebtorTown() As String
        Get
            Return _debtorTown
        End Get
        Set(value As String)
            If Not Equals(_debtorTown, value) Then
                ChangeTracker.RecordOriginalValue("DebtorTown", _debtorTown)
                _debtorTown = value
                OnPropertyChanged("DebtorTown")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property DebtorCounty() As String
        Get
            Return _debtorCounty
        End Get
        Set(value As String)
            If Not Equals(_debtorCounty, value) Then
                ChangeTracker.RecordOriginalValue("DebtorCounty", _debtorCounty)
                _debtorCounty = value
                OnPropertyChanged("DebtorCounty")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property DebtorPostCode() As String
        Get
            Return _debtorPostCode
        End Get
        Set(value As String)
            If Not Equals(_debtorPostCode, value) Then
                ChangeTracker.RecordOriginalValue("DebtorPostCode", _debtorPostCode)
                _debtorPostCode = value
                OnPropertyChanged("DebtorPostCode")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property DebtorEmail() As String
        Get
            Return _debtorEmail
        End Get
        Set(value As String)
            If Not Equals(_debtorEmail, value) Then
                ChangeTracker.RecordOriginalValue("DebtorEmail", _debtorEmail)
                _debtorEmail = value
                OnPropertyChanged("DebtorEmail")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property DDEnabled() As Boolean
        Get
            Return _dDEnabled
        End Get
        Set(value As Boolean)
            ' Both Boolean values are boxed for the comparison, so only a real flip records the
            ' original and marks the object Modified.
            If Not Equals(_dDEnabled, value) Then
                ChangeTracker.RecordOriginalValue("DDEnabled", _dDEnabled)
                _dDEnabled = value
                OnPropertyChanged("DDEnabled")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The sort code, account number and account name are separate strings. Their setters do not
    ''' check the format or whether they agree with DDEnabled.
    ''' </summary>
    <DataMember()>
    Public Property DDSortCode() As String
        Get
            Return _dDSortCode
        End Get
        Set(value As String)
            If Not Equals(_dDSortCode, value) Then
                ChangeTracker.RecordOriginalValue("DDSortCode", _dDSortCode)
                _dDSortCode = value
                OnPropertyChanged("DDSortCode")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property DDAccountNo() As String
        Get
            Return _dDAccountNo
        End Get
        Set(value As String)
            If Not Equals(_dDAccountNo, value) Then
                ChangeTracker.RecordOriginalValue("DDAccountNo", _dDAccountNo)
                _dDAccountNo = value
                OnPropertyChanged("DDAccountNo")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property DDAccountName() As String
        Get
            Return _dDAccountName
        End Get
        Set(value As String)
            If Not Equals(_dDAccountName, value) Then
                ChangeTracker.RecordOriginalValue("DDAccountName", _dDAccountName)
                _dDAccountName = value
                OnPropertyChanged("DDAccountName")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property DebtorLandline() As String
        Get
            Return _debtorLandline
        End Get
        Set(value As String)
            If Not Equals(_debtorLandline, value) Then
                ChangeTracker.RecordOriginalValue("DebtorLandline", _debtorLandline)
                _debtorLandline = value
                OnPropertyChanged("DebtorLandline")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property DebtorMobile() As String
        Get
            Return _debtorMobile
        End Get
        Set(value As String)
            ' The last primitive setter. Like the others, it runs the tracker step before the
            ' assignment and raises the event after it.
            If Not Equals(_debtorMobile, value) Then
                ChangeTracker.RecordOriginalValue("DebtorMobile", _debtorMobile)
                _debtorMobile = value
                OnPropertyChanged("DebtorMobile")
            End If
        End Set
    End Property

#End Region

#Region "Navigation Properties"

    <DataMember()>
    Public Property tblOnlineApplicationLines() As TrackableCollection(Of tblOnlineApplicationLine)
        Get
            ' Lazy creation means this getter never returns Nothing. The fixup handler is attached
            ' as soon as the collection exists, so the very first Add already sets the line's
            ' parent.
            If _tblOnlineApplicationLines Is Nothing Then
                _tblOnlineApplicationLines = New TrackableCollection(Of tblOnlineApplicationLine)()
                AddHandler _tblOnlineApplicationLines.CollectionChanged, AddressOf FixuptblOnlineApplicationLines
            End If
            Return _tblOnlineApplicationLines
        End Get
        Set(value As TrackableCollection(Of tblOnlineApplicationLine))
            If Not ReferenceEquals(_tblOnlineApplicationLines, value) Then
                ' Replacing the whole collection is allowed only while tracking is off. Once
                ' tracking is on, callers must use Add and Remove on the existing collection so
                ' that each change passes through the fixup.
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                ' The handler moves from the old collection to the new one. After this, edits to
                ' the old collection no longer affect this object.
                If _tblOnlineApplicationLines IsNot Nothing Then
                    RemoveHandler _tblOnlineApplicationLines.CollectionChanged, AddressOf FixuptblOnlineApplicationLines
                End If
                _tblOnlineApplicationLines = value
                If _tblOnlineApplicationLines IsNot Nothing Then
                    AddHandler _tblOnlineApplicationLines.CollectionChanged, AddressOf FixuptblOnlineApplicationLines
                End If
                ' Replacing a navigation property only raises PropertyChanged. It does not change
                ' the tracker state, unlike OnPropertyChanged.
                OnNavigationPropertyChanged("tblOnlineApplicationLines")
            End If
        End Set
    End Property
    Private _tblOnlineApplicationLines As TrackableCollection(Of tblOnlineApplicationLine)

#End Region

#Region "ChangeTracking"

    ''' <summary>
    ''' Any state other than Added or Deleted becomes Modified, so later edits to a new or deleted
    ''' object keep its Added or Deleted state. The event is raised in every case.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(propertyName As [String])
        If ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted Then
            ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Protected Overridable Sub OnNavigationPropertyChanged(propertyName As [String])
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' The event is declared Private but implements INotifyPropertyChanged.PropertyChanged, so
    ''' listeners subscribe through the interface.
    ''' </summary>
    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged


    <DataMember()>
    Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            ' Created on first access, so code that reads ChangeTracker always gets an object, and
            ' the Deleted handler is attached from the start.
            If _changeTracker Is Nothing Then
                _changeTracker = New ObjectChangeTracker()
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
        End Get
        Set(value As ObjectChangeTracker)
            ' The state-change handler is moved to each new tracker. A replaced tracker stops
            ' triggering ClearNavigationProperties, and assigning Nothing leaves the getter to
            ' create a fresh tracker later.
            If _changeTracker IsNot Nothing Then
                RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            _changeTracker = value
            If _changeTracker IsNot Nothing Then
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
        End Set
    End Property
    ''' <summary>
    ''' NonSerialized affects only formatter-based serialization. DataContractSerializer still
    ''' carries the tracker through the DataMember property.
    ''' </summary>
    <NonSerialized()>
    Private _changeTracker As ObjectChangeTracker

    ''' <summary>
    ''' Only a move to Deleted matters here: the child collection is cleared, so the lines are no
    ''' longer linked to a deleted application.
    ''' </summary>
    Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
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

    <OnDeserializing()>
    Public Sub OnDeserializingMethod(context As StreamingContext)
        ' Set before any member is read, so FixuptblOnlineApplicationLines skips its work while
        ' the serializer is filling the collection.
        IsDeserializing = True
    End Sub

    <OnDeserialized()>
    Public Sub OnDeserializedMethod(context As StreamingContext)
        ' The flag is cleared before tracking is turned on, so changes made after deserialization
        ' go through the fixup and are tracked. Both Clone and any DataContract read end here.
        IsDeserializing = False
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    ''' <summary>
    ''' Overridable, so a derived class can clear further references when the object is deleted.
    ''' </summary>
    Protected Overridable Sub ClearNavigationProperties()
        tblOnlineApplicationLines.Clear()
    End Sub

#End Region

#Region "Association Fixup"

    Private Sub FixuptblOnlineApplicationLines(sender As Object, e As NotifyCollectionChangedEventArgs)
        ' During deserialization both ends of each link come from the stream, so nothing is
        ' rewired and nothing is recorded.
        If IsDeserializing Then
            Return
        End If
        If e.NewItems IsNot Nothing Then
            ' Each new line gets this application as its parent. With tracking on, a line that is
            ' not yet tracked is started, and the addition is recorded under the collection's
            ' property name.
            For Each item As tblOnlineApplicationLine In e.NewItems
                item.tblOnlineApplication = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblOnlineApplicationLines", item)
                End If
            Next
        End If
        If e.OldItems IsNot Nothing Then
            For Each item As tblOnlineApplicationLine In e.OldItems
                ' The back-reference is cleared only if it still points here, so a line already
                ' moved to another application stays attached to its new parent. The removal is
                ' still recorded while tracking is on.
                If ReferenceEquals(item.tblOnlineApplication, Me) Then
                    item.tblOnlineApplication = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblOnlineApplicationLines", item)
                End If
            Next
        End If
    End Sub


#End Region

End Class
End Namespace
