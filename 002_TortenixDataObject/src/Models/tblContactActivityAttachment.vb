' Models an attachment row that belongs to a contact activity and may also point to a shared
' attachment, with self-tracking of its changes. Non-key scalar setters pass the old value to
' ChangeTracker.RecordOriginalValue and then call OnPropertyChanged, which raises PropertyChanged
' and may flip State to Modified. Assigning a navigation property runs a fixup that keeps the
' parent's tblContactActivityAttachments collection, the matching foreign key and the recorded
' original reference in step. Changing a foreign key drops a navigation reference that no longer
' matches it. While deserializing, that syncing is skipped, and tracking is switched on once
' deserialization finishes.
Imports System.ComponentModel
Imports System.Runtime.Serialization

Namespace Models
''' <summary>
''' IsReference:=True makes DataContractSerializer keep object identity, so the back-reference cycle
''' between an attachment and its parent collections serializes once instead of recursing; the
''' KnownType entries admit the two navigation types into the graph.
''' </summary>
<Serializable(), DataContract(IsReference:=True)>
<KnownType(GetType(tblContactActivity))>
<KnownType(GetType(tblContactActivitySharedAttachment))>
Public Class tblContactActivityAttachment
    Implements IObjectWithChangeTracker, INotifyPropertyChanged

#Region "Primitive Properties"

    <DataMember()>
    Public Property ContactActivityAttachmentID As System.Guid
        Get
            Return _contactActivityAttachmentID
        End Get
        Set(value As System.Guid)
            If Not Equals(_contactActivityAttachmentID, value) Then
                ' The key may change only while tracking is off or the object is still Added;
                ' otherwise this throws. Unlike the other setters, no original value is recorded
                ' for the key.
                If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                    Throw New InvalidOperationException("The property 'ContactActivityAttachmentID' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If

                _contactActivityAttachmentID = value
                OnPropertyChanged("ContactActivityAttachmentID")
            End If
        End Set
    End Property
    Private _contactActivityAttachmentID As System.Guid

    <DataMember()>
    Public Property ContactActivityID As System.Guid
        Get
            Return _contactActivityID
        End Get
        Set(value As System.Guid)
            If Not Equals(_contactActivityID, value) Then
                ' The pre-change value is handed to the tracker before the field is overwritten,
                ' so the recorded original is the old ID.
                ChangeTracker.RecordOriginalValue("ContactActivityID", _contactActivityID)
                ' While deserializing, members arrive in any order and the navigation may be
                ' filled before its key, so the mismatch check is skipped then.
                If Not IsDeserializing Then
                    If tblContactActivity IsNot Nothing AndAlso Not Equals(tblContactActivity.ContactActivityID, value) Then
                        ' Clearing the reference runs FixuptblContactActivity, which removes this
                        ' object from the old activity's collection; that fixup writes
                        ' ContactActivityID only when the new activity is not Nothing, so this
                        ' does not loop back into this setter.
                        tblContactActivity = Nothing
                    End If
                End If
                _contactActivityID = value
                OnPropertyChanged("ContactActivityID")
            End If
        End Set
    End Property
    Private _contactActivityID As System.Guid

    <DataMember()>
    Public Property Attachment As Byte()
        Get
            Return _attachment
        End Get
        Set(value As Byte())
            ' Arrays are compared by reference: assigning a different array with identical bytes
            ' counts as a change, while editing the current array in place records nothing and
            ' raises no event.
            If _attachment IsNot value Then
                ChangeTracker.RecordOriginalValue("Attachment", _attachment)
                _attachment = value
                OnPropertyChanged("Attachment")
            End If
        End Set
    End Property
    Private _attachment As Byte()

    <DataMember()>
    Public Property AttachmentName As String
        Get
            Return _attachmentName
        End Get
        Set(value As String)
            ' Shared Equals on strings compares their text, so "" and Nothing count as different
            ' values.
            If Not Equals(_attachmentName, value) Then
                ChangeTracker.RecordOriginalValue("AttachmentName", _attachmentName)
                _attachmentName = value
                OnPropertyChanged("AttachmentName")
            End If
        End Set
    End Property
    Private _attachmentName As String

    <DataMember()>
    Public Property AttachmentType As Byte
        Get
            Return _attachmentType
        End Get
        Set(value As Byte)
            If Not Equals(_attachmentType, value) Then
                ChangeTracker.RecordOriginalValue("AttachmentType", _attachmentType)
                _attachmentType = value
                OnPropertyChanged("AttachmentType")
            End If
        End Set
    End Property
    Private _attachmentType As Byte

    <DataMember()>
    Public Property isZipped As Boolean
        Get
            Return _isZipped
        End Get
        Set(value As Boolean)
            If Not Equals(_isZipped, value) Then
                ChangeTracker.RecordOriginalValue("isZipped", _isZipped)
                _isZipped = value
                OnPropertyChanged("isZipped")
            End If
        End Set
    End Property
    Private _isZipped As Boolean

    <DataMember()>
    Public Property ZippedImage As Byte()
        Get
            Return _zippedImage
        End Get
        Set(value As Byte())
            ' Same reference comparison as Attachment: only a different array instance is treated
            ' as a change.
            If _zippedImage IsNot value Then
                ChangeTracker.RecordOriginalValue("ZippedImage", _zippedImage)
                _zippedImage = value
                OnPropertyChanged("ZippedImage")
            End If
        End Set
    End Property
    Private _zippedImage As Byte()

    <DataMember()>
    Public Property SharedAttachmentID As System.Guid?
        Get
            Return _sharedAttachmentID
        End Get
        Set(value As System.Guid?)
            ' Equals on nullable Guids treats two Nothing values as equal, so clearing an already
            ' empty ID is a no-op.
            If Not Equals(_sharedAttachmentID, value) Then
                ChangeTracker.RecordOriginalValue("SharedAttachmentID", _sharedAttachmentID)
                If Not IsDeserializing Then
                    ' Same resynchronising as ContactActivityID: a shared attachment whose ID
                    ' differs from the new key is detached, which runs its fixup.
                    If tblContactActivitySharedAttachment IsNot Nothing AndAlso Not Equals(tblContactActivitySharedAttachment.SharedAttachmentID, value) Then
                        tblContactActivitySharedAttachment = Nothing
                    End If
                End If
                _sharedAttachmentID = value
                OnPropertyChanged("SharedAttachmentID")
            End If
        End Set
    End Property
    Private _sharedAttachmentID As System.Guid?

    <DataMember()>
    Public Property AttachmentImageID As System.Guid?
        Get
            Return _attachmentImageID
        End Get
        Set(value As System.Guid?)
            If Not Equals(_attachmentImageID, value) Then
                ChangeTracker.RecordOriginalValue("AttachmentImageID", _attachmentImageID)
                _attachmentImageID = value
                OnPropertyChanged("AttachmentImageID")
            End If
        End Set
    End Property
    Private _attachmentImageID As System.Guid?

#End Region

#Region "Navigation Properties"

    <DataMember()>
    Public Property tblContactActivity As tblContactActivity
        Get
            Return _tblContactActivity
        End Get
        Set(value As tblContactActivity)
            If Not Equals(_tblContactActivity, value) Then
                ' The field is written before the fixup so the fixup reads the new parent through
                ' the property, while previousValue lets it detach from the old one.
                Dim previousValue As tblContactActivity = _tblContactActivity
                _tblContactActivity = value
                FixuptblContactActivity(previousValue)
                OnNavigationPropertyChanged("tblContactActivity")
            End If
        End Set
    End Property
    Private _tblContactActivity As tblContactActivity

    <DataMember()>
    Public Property tblContactActivitySharedAttachment As tblContactActivitySharedAttachment
        Get
            Return _tblContactActivitySharedAttachment
        End Get
        Set(value As tblContactActivitySharedAttachment)
            If Not Equals(_tblContactActivitySharedAttachment, value) Then
                Dim previousValue As tblContactActivitySharedAttachment = _tblContactActivitySharedAttachment
                _tblContactActivitySharedAttachment = value
                FixuptblContactActivitySharedAttachment(previousValue)
                OnNavigationPropertyChanged("tblContactActivitySharedAttachment")
            End If
        End Set
    End Property
    Private _tblContactActivitySharedAttachment As tblContactActivitySharedAttachment

#End Region

#Region "ChangeTracking"

    Protected Overridable Sub OnPropertyChanged(propertyName As String)
        ' Added and Deleted are left alone so a new or deleted object keeps that state; any other
        ' state becomes Modified.
        If ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted Then
            ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Navigation changes raise the event without touching State; the fixups record them in
    ''' OriginalValues instead.
    ''' </summary>
    Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    <DataMember()>
    Public Property ChangeTracker As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            ' The tracker is created on first access and hooked to HandleObjectStateChanging, so
            ' even a lazily made tracker clears navigations on deletion.
            If _changeTracker Is Nothing Then
                _changeTracker = New ObjectChangeTracker()
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
        End Get
        Set(value As ObjectChangeTracker)
            ' The old tracker is unhooked first so a replaced tracker no longer clears this
            ' object's navigations. DataContractSerializer fills the tracker through this setter,
            ' so a deserialized tracker gets hooked as well.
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
        ' Clearing both references on deletion runs both fixups, removing this object from each
        ' parent's collection; SharedAttachmentID is also reset to Nothing, while
        ' ContactActivityID keeps its value.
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
    Sub OnDeserializingMethod(ByVal context As StreamingContext)
        ' Raised before members are read, so setters and fixups skip syncing while the graph is
        ' only partly built.
        Me.IsDeserializing = True
    End Sub

    <OnDeserialized()>
    Sub OnDeserializedMethod(ByVal context As StreamingContext)
        Me.IsDeserializing = False
        ' Any object coming out of deserialization, including a Clone result, has tracking on.
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    Protected Overridable Sub ClearNavigationProperties()
        tblContactActivity = Nothing
        tblContactActivitySharedAttachment = Nothing
    End Sub

#Region "Association Fixup"

    Private Sub FixuptblContactActivity(previousValue As tblContactActivity)
        If IsDeserializing Then
            Exit Sub
        End If

        ' The object is detached from the old parent before joining the new one, so it never sits
        ' in both collections.
        If previousValue IsNot Nothing AndAlso previousValue.tblContactActivityAttachments.Contains(Me) Then
            previousValue.tblContactActivityAttachments.Remove(Me)
        End If
        ' Setting the parent to Nothing leaves ContactActivityID unchanged; only a non-null parent
        ' copies its ID across.
        If tblContactActivity IsNot Nothing Then
            If Not tblContactActivity.tblContactActivityAttachments.Contains(Me) Then
                tblContactActivity.tblContactActivityAttachments.Add(Me)
            End If
            ' Copying the parent's ID makes the ContactActivityID setter's mismatch check pass, so
            ' the new reference is kept.
            ContactActivityID = tblContactActivity.ContactActivityID
        End If
        If ChangeTracker.ChangeTrackingEnabled Then
            ' If the reference returns to its recorded original, the entry is dropped so the
            ' relation no longer reads as changed. Example: A to B records A; B back to A finds A
            ' recorded and removes it.
            If ChangeTracker.OriginalValues.ContainsKey("tblContactActivity") AndAlso
               ChangeTracker.OriginalValues("tblContactActivity") Is tblContactActivity Then
                ChangeTracker.OriginalValues.Remove("tblContactActivity")
            Else
                ChangeTracker.RecordOriginalValue("tblContactActivity", previousValue)
            End If
            ' A newly attached parent whose tracking is off has StartTracking called on it, so it
            ' joins tracking with this object.
            If tblContactActivity IsNot Nothing AndAlso Not tblContactActivity.ChangeTracker.ChangeTrackingEnabled Then
                tblContactActivity.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' When skipKeys is True, clearing the reference keeps SharedAttachmentID; the calls in this
    ''' class use the default False.
    ''' </summary>
    Private Sub FixuptblContactActivitySharedAttachment(previousValue As tblContactActivitySharedAttachment, Optional skipKeys As Boolean = False)
        If IsDeserializing Then
            Exit Sub
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblContactActivityAttachments.Contains(Me) Then
            previousValue.tblContactActivityAttachments.Remove(Me)
        End If
        If tblContactActivitySharedAttachment IsNot Nothing Then
            ' The object is added only if not already present, so a repeated assignment never puts
            ' a duplicate into the collection.
            If tblContactActivitySharedAttachment.tblContactActivityAttachments.Contains(Me) Then
            Else
                tblContactActivitySharedAttachment.tblContactActivityAttachments.Add(Me)
            End If
            SharedAttachmentID = tblContactActivitySharedAttachment.SharedAttachmentID
        Else
            If Not skipKeys Then
                ' Unlike the activity fixup, clearing this optional reference also clears its key.
                SharedAttachmentID = Nothing
            End If
        End If
        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblContactActivitySharedAttachment") AndAlso
               ChangeTracker.OriginalValues("tblContactActivitySharedAttachment") Is tblContactActivitySharedAttachment Then
                ChangeTracker.OriginalValues.Remove("tblContactActivitySharedAttachment")
            Else
                ChangeTracker.RecordOriginalValue("tblContactActivitySharedAttachment", previousValue)
            End If
            If tblContactActivitySharedAttachment IsNot Nothing AndAlso Not tblContactActivitySharedAttachment.ChangeTracker.ChangeTrackingEnabled Then
                tblContactActivitySharedAttachment.StartTracking()
            End If
        End If
    End Sub

#End Region

#End Region

    ''' <summary>
    ''' Each assignment goes through its setter. ContactActivityID, Attachment, AttachmentType,
    ''' isZipped and SharedAttachmentID already hold these defaults, so they return early; the key
    ''' and AttachmentName ("" versus Nothing) really change and raise PropertyChanged.
    ''' </summary>
    Sub New()
        Attachment = Nothing
        AttachmentName = ""
        AttachmentType = 0
        ContactActivityAttachmentID = Guid.NewGuid()
        ContactActivityID = Guid.Empty
        isZipped = False
        SharedAttachmentID = Nothing
    End Sub

    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
        Return _contactActivityAttachmentID
    End Function

    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return "Contact Activity Attachment"
    End Function

    ''' <summary>
    ''' Lists the properties meant for binding; the key and the two byte-array properties are left
    ''' out.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        Dim temp As New List(Of String)
        temp.Add("ContactActivityID")
        temp.Add("AttachmentName")
        temp.Add("AttachmentType")
        temp.Add("isZipped")
        temp.Add("SharedAttachmentID")
        temp.Add("AttachmentImageID")
        Return temp
    End Function

    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
        ' Matching is case-insensitive through ToLower; a name matching neither case returns
        ' Nothing.
        Select Case ForeignKeyPropertyName.ToLower
            Case "contactactivityid"
                Return GetType(tblContactActivity)
            Case "sharedattachmentid"
                Return GetType(tblContactActivitySharedAttachment)
        End Select

        Return Nothing
    End Function

    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return "tblContactActivityAttachments"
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
    ''' Deep copy by serializing round trip: the navigation properties and ChangeTracker are
    ''' DataMembers, so the reachable graph and tracker are written with it, and the copy comes back
    ''' with tracking enabled.
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        Dim serializer As New System.Runtime.Serialization.DataContractSerializer(GetType(tblContactActivityAttachment))
        Using stream = New IO.MemoryStream()
            serializer.WriteObject(stream, Me)
            stream.Position = 0
            Return CType(serializer.ReadObject(stream), tblContactActivityAttachment)
        End Using
    End Function
End Class

End Namespace
