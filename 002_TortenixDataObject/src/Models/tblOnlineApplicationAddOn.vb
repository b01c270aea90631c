' Holds one add-on linked to an online application line and an event add-on, as a change-tracked
' entity that DataContractSerializer can write and read. Each link exists twice, as a Guid foreign
' key and as a navigation reference, and the code keeps the two in step. Setting a reference runs
' a fixup that moves this object between the parents' tblOnlineApplicationAddOns collections and
' copies the parent's ID into the foreign key. Setting a foreign key to an ID the current
' reference does not have drops that reference. IsDeserializing suspends both paths during
' deserialization, and a move to Deleted clears both references.
Imports System
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.IO
Imports Tortenix.Manager.DataObject

Namespace Models
''' <summary>
''' IsReference:=True keeps shared parents as single objects in the serialized graph, and the two
''' KnownType entries let both parent types appear in it.
''' </summary>
<Serializable()>
<DataContract(IsReference:=True)>
<KnownType(GetType(tblEventAddOn))>
<KnownType(GetType(tblOnlineApplicationLine))>
Public Class tblOnlineApplicationAddOn
    Implements IObjectWithChangeTracker, INotifyPropertyChanged

    Private _onlineApplicationAddOnID As Guid
    Private _onlineApplicationLineID As Guid
    Private _eventAddOnID As Guid

#Region "Entity Methods"

    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
        Return _onlineApplicationAddOnID
    End Function

    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return "Online Application Add On"
    End Function

    ''' <summary>
    ''' Lists the two foreign keys only; the key OnlineApplicationAddOnID and the two navigation
    ''' references are left out.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        Dim propertyList As New List(Of String)()
        propertyList.Add("OnlineApplicationLineID")
        propertyList.Add("EventAddOnID")
        Return propertyList
    End Function

    ''' <summary>
    ''' Matches the name case-insensitively by lowering it first. For example, "EventAddOnID"
    ''' becomes "eventaddonid" and yields tblEventAddOn, while an unmatched name yields Nothing and
    ''' a Nothing argument throws at ToLower.
    ''' </summary>
    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
        Select Case ForeignKeyPropertyName.ToLower()
            Case "eventaddonid"
                Return GetType(tblEventAddOn)
            Case "onlineapplicationlineid"
                Return GetType(tblOnlineApplicationLine)
        End Select
        Return Nothing
    End Function

    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return "tblOnlineApplicationAddOns"
    End Function

    ''' <summary>
    ''' This entity holds no child collections, so both this method and RemoveEntityFromCollection
    ''' return False for every type and change nothing.
    ''' </summary>
    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
        Dim entityType As Type = Entity.GetType()
        Return False
    End Function

    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        Dim entityType As Type = Entity.GetType()
        Return False
    End Function

    ''' <summary>
    ''' Both parent references are DataMembers, so the copy also gets its own copies of the linked
    ''' parents rather than sharing the original's parents.
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        Dim serializer As New DataContractSerializer(GetType(tblOnlineApplicationAddOn))
        Using stream As New MemoryStream()
            serializer.WriteObject(stream, Me)
            stream.Position = 0
            Return CType(serializer.ReadObject(stream), tblOnlineApplicationAddOn)
        End Using
    End Function

#End Region

#Region "Primitive Properties"

    <DataMember()>
    Public Property OnlineApplicationAddOnID() As Guid
        Get
            Return _onlineApplicationAddOnID
        End Get
        Set(value As Guid)
            If Not Equals(_onlineApplicationAddOnID, value) Then
                If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                    Throw New InvalidOperationException("The property 'OnlineApplicationAddOnID' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                _onlineApplicationAddOnID = value
                OnPropertyChanged("OnlineApplicationAddOnID")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property OnlineApplicationLineID() As Guid
        Get
            Return _onlineApplicationLineID
        End Get
        Set(value As Guid)
            If Not Equals(_onlineApplicationLineID, value) Then
                ChangeTracker.RecordOriginalValue("OnlineApplicationLineID", _onlineApplicationLineID)
                ' Outside deserialization, a loaded reference whose ID differs from the new value
                ' is set to Nothing, which runs FixuptblOnlineApplicationLine and removes this
                ' add-on from that line's collection. For example, if the reference has ID A,
                ' setting B drops it, while setting A keeps it.
                If Not IsDeserializing Then
                    If tblOnlineApplicationLine IsNot Nothing AndAlso Not Equals(tblOnlineApplicationLine.OnlineApplicationLineID, value) Then
                        tblOnlineApplicationLine = Nothing
                    End If
                End If
                _onlineApplicationLineID = value
                OnPropertyChanged("OnlineApplicationLineID")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property EventAddOnID() As Guid
        Get
            Return _eventAddOnID
        End Get
        Set(value As Guid)
            If Not Equals(_eventAddOnID, value) Then
                ChangeTracker.RecordOriginalValue("EventAddOnID", _eventAddOnID)
                ' Same rule as OnlineApplicationLineID, applied to the tblEventAddOn reference and
                ' its EventAddOnID.
                If Not IsDeserializing Then
                    If tblEventAddOn IsNot Nothing AndAlso Not Equals(tblEventAddOn.EventAddOnID, value) Then
                        tblEventAddOn = Nothing
                    End If
                End If
                _eventAddOnID = value
                OnPropertyChanged("EventAddOnID")
            End If
        End Set
    End Property

#End Region

#Region "Navigation Properties"

    <DataMember()>
    Public Property tblEventAddOn() As tblEventAddOn
        Get
            Return _tblEventAddOn
        End Get
        Set(value As tblEventAddOn)
            If Not ReferenceEquals(_tblEventAddOn, value) Then
                Dim previousValue As tblEventAddOn = _tblEventAddOn
                ' The field is updated before the fixup runs, so the fixup reads the new parent
                ' through the property and receives the old parent as its argument.
                _tblEventAddOn = value
                FixuptblEventAddOn(previousValue)
                OnNavigationPropertyChanged("tblEventAddOn")
            End If
        End Set
    End Property
    Private _tblEventAddOn As tblEventAddOn

    <DataMember()>
    Public Property tblOnlineApplicationLine() As tblOnlineApplicationLine
        Get
            Return _tblOnlineApplicationLine
        End Get
        Set(value As tblOnlineApplicationLine)
            If Not ReferenceEquals(_tblOnlineApplicationLine, value) Then
                Dim previousValue As tblOnlineApplicationLine = _tblOnlineApplicationLine
                ' Same order as in tblEventAddOn: store the new value, then fix up using the
                ' previous one.
                _tblOnlineApplicationLine = value
                FixuptblOnlineApplicationLine(previousValue)
                OnNavigationPropertyChanged("tblOnlineApplicationLine")
            End If
        End Set
    End Property
    Private _tblOnlineApplicationLine As tblOnlineApplicationLine

#End Region

#Region "ChangeTracking"

    Protected Overridable Sub OnPropertyChanged(propertyName As [String])
        If ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted Then
            ' An Added or Deleted object keeps its state; any other state becomes Modified before
            ' the event is raised.
            ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Protected Overridable Sub OnNavigationPropertyChanged(propertyName As [String])
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged


    <DataMember()>
    Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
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
    <NonSerialized()>
    Private _changeTracker As ObjectChangeTracker

    Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
        ' Only a move to Deleted clears the references.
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
        IsDeserializing = True
    End Sub

    <OnDeserialized()>
    Public Sub OnDeserializedMethod(context As StreamingContext)
        IsDeserializing = False
        ' Tracking is turned on after the flag is cleared, so reference changes made from then on
        ' run their fixups and are recorded.
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    Protected Overridable Sub ClearNavigationProperties()
        ' Setting both references to Nothing runs each fixup, which removes this add-on from both
        ' parents' collections, except while deserializing.
        tblEventAddOn = Nothing
        tblOnlineApplicationLine = Nothing
    End Sub

#End Region

#Region "Association Fixup"

    Private Sub FixuptblEventAddOn(previousValue As tblEventAddOn)
        If IsDeserializing Then
            Return
        End If
        ' The Contains guard makes this step do nothing when the old parent no longer lists this
        ' add-on.
        If previousValue IsNot Nothing AndAlso previousValue.tblOnlineApplicationAddOns.Contains(Me) Then
            previousValue.tblOnlineApplicationAddOns.Remove(Me)
        End If
        If tblEventAddOn IsNot Nothing Then
            ' The Contains check avoids a duplicate entry when the new parent's collection already
            ' holds this add-on.
            If Not tblEventAddOn.tblOnlineApplicationAddOns.Contains(Me) Then
                tblEventAddOn.tblOnlineApplicationAddOns.Add(Me)
            End If
            ' When the EventAddOnID setter runs from here, the reference already carries that same
            ' ID, so it is kept and the fixup is not entered again.
            EventAddOnID = tblEventAddOn.EventAddOnID
        End If
        If ChangeTracker.ChangeTrackingEnabled Then
            ' If the reference is set back to the value stored as its original, that entry is
            ' removed so the link no longer counts as changed; otherwise the previous reference is
            ' recorded. For example, going from X to Y records X, and going back to X removes the
            ' entry.
            If ChangeTracker.OriginalValues.ContainsKey("tblEventAddOn") AndAlso ChangeTracker.OriginalValues("tblEventAddOn") Is tblEventAddOn Then
                ChangeTracker.OriginalValues.Remove("tblEventAddOn")
            Else
                ChangeTracker.RecordOriginalValue("tblEventAddOn", previousValue)
            End If
            ' A newly linked parent that is not yet tracked is started, so tracking extends to it.
            If tblEventAddOn IsNot Nothing AndAlso Not tblEventAddOn.ChangeTracker.ChangeTrackingEnabled Then
                tblEventAddOn.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same steps as FixuptblEventAddOn, applied to the line link, its collection and
    ''' OnlineApplicationLineID.
    ''' </summary>
    Private Sub FixuptblOnlineApplicationLine(previousValue As tblOnlineApplicationLine)
        If IsDeserializing Then
            Return
        End If
        If previousValue IsNot Nothing AndAlso previousValue.tblOnlineApplicationAddOns.Contains(Me) Then
            previousValue.tblOnlineApplicationAddOns.Remove(Me)
        End If
        If tblOnlineApplicationLine IsNot Nothing Then
            If Not tblOnlineApplicationLine.tblOnlineApplicationAddOns.Contains(Me) Then
                tblOnlineApplicationLine.tblOnlineApplicationAddOns.Add(Me)
            End If
            ' The new line's ID matches its own reference, so the OnlineApplicationLineID setter
            ' keeps the reference it has just been given.
            OnlineApplicationLineID = tblOnlineApplicationLine.OnlineApplicationLineID
        End If
        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblOnlineApplicationLine") AndAlso ChangeTracker.OriginalValues("tblOnlineApplicationLine") Is tblOnlineApplicationLine Then
                ChangeTracker.OriginalValues.Remove("tblOnlineApplicationLine")
            Else
                ChangeTracker.RecordOriginalValue("tblOnlineApplicationLine", previousValue)
            End If
            If tblOnlineApplicationLine IsNot Nothing AndAlso Not tblOnlineApplicationLine.ChangeTracker.ChangeTrackingEnabled Then
                tblOnlineApplicationLine.StartTracking()
            End If
        End If
    End Sub

#End Region

End Class
End Namespace
