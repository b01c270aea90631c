' Holds one image attachment of a contact activity: its bytes, a name and a numeric type, keyed by
' AttachmentImageID. It uses the same self-tracking pattern as tblConfiguration. Setters skip
' unchanged values, record the old value with the tracker, then OnPropertyChanged marks the record
' Modified unless it is Added or Deleted. Clone and deserialization go through
' DataContractSerializer and finish with tracking enabled, after which the key can only change
' while Added.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.IO

Namespace Models

''' <summary>
''' IsReference:=True keeps shared references intact when DataContractSerializer writes the entity.
''' </summary>
<Serializable()>
<DataContract(IsReference:=True)>
Public Class tblContactActivityAttachmentImage
    Implements IObjectWithChangeTracker
    Implements INotifyPropertyChanged

    Public Sub New()

    End Sub

    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
        Return AttachmentImageID
    End Function

    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return "Contact Activity Attachment Image"
    End Function

    ''' <summary>
    ''' Only the name and type are listed; the key and the image bytes are left out.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        Dim PropertyList As New List(Of String)

        PropertyList.Add("AttachmentName")
        PropertyList.Add("AttachmentType")

        Return PropertyList
    End Function

    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
        Dim PropName As String = ForeignKeyPropertyName.ToLower()

        Return Nothing

    End Function

    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return ""
    End Function

    ''' <summary>
    ''' Returns False for any entity, since this record holds no child collections; a Nothing
    ''' argument throws at GetType.
    ''' </summary>
    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
        Dim EntityType As System.Type = Entity.GetType()


        Return False
    End Function

    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        Dim EntityType As System.Type = Entity.GetType()


        Return False
    End Function

    ''' <summary>
    ''' Deep copy through a serializer round trip, so the copy gets its own image array; the whole
    ''' image is written and read once in memory.
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        ' use a DataContractSerializer to round-trip the entity 
        Dim clonedEntity As tblContactActivityAttachmentImage
        Dim ser As System.Runtime.Serialization.DataContractSerializer
        ser = New System.Runtime.Serialization.DataContractSerializer(GetType(tblContactActivityAttachmentImage))
        Using ms As New MemoryStream
            ser.WriteObject(ms, Me)
            ms.Position = 0
            clonedEntity = CType(ser.ReadObject(ms), tblContactActivityAttachmentImage)
        End Using
        Return clonedEntity
    End Function

    <DataMember()>
    Public Property AttachmentImageID As Guid
        Get
            Return _attachmentImageID
        End Get
        Set(value As Guid)
            If (_attachmentImageID = value) Then
                Return
            End If

            ' With tracking enabled, changing the key outside the Added state throws; deserialized
            ' and cloned records have tracking enabled.
            If (ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added) Then
                Throw New InvalidOperationException("The property 'AttachmentImageID' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
            End If

            _attachmentImageID = value
            OnPropertyChanged("AttachmentImageID")
        End Set
    End Property
    Private _attachmentImageID As Guid

    <DataMember()>
    Public Property AttachmentImage As Byte()
        Get
            Return _attachmentImage
        End Get
        Set(value As Byte())
            ' Compares by reference, not content. Assigning a new array with the same bytes passes
            ' this check, records the old array as the original and marks the record Modified.
            ' Changing bytes inside the current array does none of this.
            If (_attachmentImage Is value) Then
                Return
            End If

            ChangeTracker.RecordOriginalValue("AttachmentImage", _attachmentImage)
            _attachmentImage = value
            OnPropertyChanged("AttachmentImage")
        End Set
    End Property
    Private _attachmentImage As Byte()

    <DataMember()>
    Public Property AttachmentName As String
        Get
            Return _attachmentName
        End Get
        Set(value As String)
            ' Object.Equals lets Nothing match Nothing but treats Nothing and "" as different
            ' values.
            If (Object.Equals(_attachmentName, value)) Then
                Return
            End If

            ChangeTracker.RecordOriginalValue("AttachmentName", _attachmentName)
            _attachmentName = value
            OnPropertyChanged("AttachmentName")
        End Set
    End Property
    Private _attachmentName As String

    <DataMember()>
    Public Property AttachmentType As Byte
        Get
            Return _attachmentType
        End Get
        Set(value As Byte)
            ' A Byte, 0 through 255; this class gives the numbers no meaning.
            If (_attachmentType = value) Then
                Return
            End If

            ChangeTracker.RecordOriginalValue("AttachmentType", _attachmentType)
            _attachmentType = value
            OnPropertyChanged("AttachmentType")
        End Set
    End Property
    Private _attachmentType As Byte


#Region "INotifyPropertyChanged"
    ''' <summary>
    ''' Every setter ends here: for example, an Unchanged record becomes Modified, while Added and
    ''' Deleted states are kept, before listeners are notified.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(propertyName As String)
        If (ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted) Then
            ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
#End Region

#Region "Change Tracking"

    ''' <summary>
    ''' Created on first use and serialized with the entity; replacing it moves the deletion handler
    ''' from the old tracker to the new one.
    ''' </summary>
    <DataMember()>
    Public Property ChangeTracker As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            If (_changeTracker Is Nothing) Then
                _changeTracker = New ObjectChangeTracker()
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
        End Get
        Set(value As ObjectChangeTracker)
            If (_changeTracker IsNot Nothing) Then
                RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            _changeTracker = value
            If (_changeTracker IsNot Nothing) Then
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
        End Set
    End Property

    <NonSerialized>
    Private _changeTracker As ObjectChangeTracker

    Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
        If (e.NewState = ObjectState.Deleted) Then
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
        IsDeserializing = True
    End Sub

    ''' <summary>
    ''' Tracking is switched on after every deserialization, including Clone, so the copy's key
    ''' becomes fixed unless its state is Added.
    ''' </summary>
    <OnDeserialized()>
    Public Sub OnDeserializedMethod(context As StreamingContext)
        IsDeserializing = False
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    ''' <summary>
    ''' Run on a move to Deleted; empty because this entity has no navigation properties.
    ''' </summary>
    Protected Overridable Sub ClearNavigationProperties()

    End Sub

#End Region

End Class

End Namespace
