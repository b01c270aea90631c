' Holds how many governors a school has for one government position, keyed by its own Guid with
' foreign keys to the school and the position. The record keeps itself change-tracked so it can
' travel through a DataContractSerializer. The tracked setters record old values and call
' OnPropertyChanged, which marks the record Modified unless it is Added or Deleted; Current and
' Vacancies are plain data members outside that tracking. Setting tblGovPosition or tblSchool runs
' a fixup that moves this record between the parents' tblGovPosCompositions collections and copies
' the parent key into the matching foreign key. IsDeserializing, set between the two serialization
' callbacks, suppresses that fixup while members arrive.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports Tortenix.DataObject.Models

Namespace Models

<DataContract(IsReference:=True)> <KnownType(GetType(tblGovPosition))> <KnownType(GetType(tblSchool))> <Serializable()> _
Public Class tblGovPosComposition
    Implements IObjectWithChangeTracker, INotifyPropertyChanged

    ''' <summary>
    ''' Nothing on a Guid gives Guid.Empty and on an Integer gives 0. A new record therefore has a
    ''' fresh key, empty SchoolID and GovPosition, and zero for NumberOfGovernors, Current and
    ''' Vacancies.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.GovPosComposition = Guid.NewGuid
        Me.SchoolID = Nothing
        Me.GovPosition = Nothing
        Me.NumberOfGovernors = 0
        'added to support count of governors per position
        Me.Current = Nothing
        Me.Vacancies = Nothing
    End Sub

    ''' <summary>
    ''' Auto-implemented, so setting Current or Vacancies records no original value, does not mark
    ''' the record Modified and raises no PropertyChanged. Both are still serialized and so survive
    ''' Clone.
    ''' </summary>
    <DataMember()> Public Property Current As Integer
        'must have property created to support this

    <DataMember()> Public Property Vacancies As Integer

    ''' <summary>
    ''' Reads the backing field of the GovPosComposition key without going through the ChangeTracker
    ''' getter.
    ''' </summary>
    Public Function EntityKey() As System.Guid Implements IObjectWithChangeTracker.EntityKey
        Return Me._govPosComposition
    End Function

    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return "Gov Pos Composition"
    End Function

    ''' <summary>
    ''' Only SchoolID, GovPosition and NumberOfGovernors are listed; the key, both navigation
    ''' references, Current and Vacancies are not.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        Dim Output As List(Of String) = New List(Of String)
        Output.Add("SchoolID")
        Output.Add("GovPosition")
        Output.Add("NumberOfGovernors")
        Return Output
    End Function

    ''' <summary>
    ''' Matching is case-insensitive: "GovPosition" lowercases to "govposition" and gives
    ''' tblGovPosition, "SchoolID" gives tblSchool, and any other name returns Nothing.
    ''' </summary>
    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
        Select Case ForeignKeyPropertyName.ToLower
            Case "govposition"
                Return GetType(tblGovPosition)
            Case "schoolid"
                Return GetType(tblSchool)
        End Select
        Return Nothing
    End Function

    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return "tblGovPosCompositions"
    End Function

    ''' <summary>
    ''' With only an empty Case Else, no entity is ever added and False is returned for every type.
    ''' </summary>
    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
        Dim entityType As System.Type = Entity.GetType
        Select Case entityType
            Case Else

        End Select
        Return False
    End Function

    ''' <summary>
    ''' Same shape as AddEntityToCollection: nothing is removed and the result is always False.
    ''' </summary>
    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        Dim entityType As System.Type = Entity.GetType
        Select Case entityType
            Case Else

        End Select
        Return False
    End Function

    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        'cloning code is built within a dataContractSerializer thread: this copies all properties which can be serialized...but loses original, state etc.
        'DataContractSerializer is the serializer behind the wcf service (only items which are serialized are transfered to the client and then back to service)
        Dim serializer As New DataContractSerializer(GetType(tblGovPosComposition))
        ' The written graph follows the tblGovPosition and tblSchool data members, and IsReference
        ' keeps a shared object as one instance in the copy. OnDeserializedMethod turns tracking
        ' on for the result.
        Using ms As New System.IO.MemoryStream()
            serializer.WriteObject(ms, Me)
            ms.Position = 0
            Return DirectCast(serializer.ReadObject(ms), tblGovPosComposition)
        End Using 'stream will be dumped when assigned to new (cloned) object...
    End Function

#Region "Primitive Properties"

    ''' <summary>
    ''' Key property: it throws if changed while tracking is enabled and the state is anything but
    ''' Added. Equal values are ignored before that check.
    ''' </summary>
    <DataMember()> Public Overloads Property GovPosComposition() As Guid
        Get
            Return _govPosComposition
        End Get
        Set(value As Guid)
            If Not Object.Equals(_govPosComposition, value) Then
                If (ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added) Then
                    Throw New InvalidOperationException("The property 'GovPosComposition' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                _govPosComposition = value
                OnPropertyChanged("GovPosComposition")
            End If
        End Set
    End Property
    Private _govPosComposition As Guid

    ''' <summary>
    ''' Outside deserialization, a loaded tblSchool whose SchoolID differs from the new value is set
    ''' to Nothing before the key is stored. FixuptblSchool then removes this record from that
    ''' school's tblGovPosCompositions.
    ''' </summary>
    <DataMember()> _
    Public Overloads Property SchoolID() As Guid
        Get
            Return _schoolID
        End Get
        Set(value As Guid)
            If Not Object.Equals(_schoolID, value) Then
                ChangeTracker.RecordOriginalValue("SchoolID", _schoolID)
                If Not IsDeserializing Then
                    If Me.tblSchool IsNot Nothing AndAlso Not Object.Equals(Me.tblSchool.SchoolID, value) Then
                        Me.tblSchool = Nothing
                    End If
                End If
                _schoolID = value
                OnPropertyChanged("SchoolID")
            End If
        End Set
    End Property
    Private _schoolID As Guid

    ''' <summary>
    ''' Same pattern for the position: the loaded tblGovPosition is dropped when its GovPosition no
    ''' longer matches the new value.
    ''' </summary>
    <DataMember()> _
    Public Overloads Property GovPosition() As Guid
        Get
            Return _govPosition
        End Get
        Set(value As Guid)
            If Not Object.Equals(_govPosition, value) Then
                ChangeTracker.RecordOriginalValue("GovPosition", _govPosition)
                If Not IsDeserializing Then
                    If Me.tblGovPosition IsNot Nothing AndAlso Not Object.Equals(Me.tblGovPosition.GovPosition, value) Then
                        Me.tblGovPosition = Nothing
                    End If
                End If
                _govPosition = value
                OnPropertyChanged("GovPosition")
            End If
        End Set
    End Property
    Private _govPosition As Guid

    ''' <summary>
    ''' Stored as a Byte, so counts run from 0 to 255; a larger value cannot be held by this
    ''' property.
    ''' </summary>
    <DataMember()> _
    Public Overloads Property NumberOfGovernors() As Byte
        Get
            Return _numberOfGovernors
        End Get
        Set(value As Byte)
            If Not Object.Equals(_numberOfGovernors, value) Then
                ChangeTracker.RecordOriginalValue("NumberOfGovernors", _numberOfGovernors)
                _numberOfGovernors = value
                OnPropertyChanged("NumberOfGovernors")
            End If
        End Set
    End Property
    Private _numberOfGovernors As Byte

#End Region

#Region "Navigation Properties"

    ''' <summary>
    ''' The field is replaced before FixuptblGovPosition runs, since the fixup treats
    ''' Me.tblGovPosition as the new parent and previousValue as the old one. Assigning the same
    ''' instance does nothing.
    ''' </summary>
    <DataMember()> _
    Public Property tblGovPosition() As tblGovPosition
        Get
            Return _tblGovPosition
        End Get
        Set(value As tblGovPosition)
            If Not (_tblGovPosition Is value) Then
                Dim previousValue As tblGovPosition = Me._tblGovPosition
                Me._tblGovPosition = value
                FixuptblGovPosition(previousValue)
                OnNavigationPropertyChanged("tblGovPosition")
            End If
        End Set
    End Property
    Private _tblGovPosition As tblGovPosition

    <DataMember()> _
    Public Property tblSchool() As tblSchool
        Get
            Return _tblSchool
        End Get
        Set(value As tblSchool)
            ' Same order as tblGovPosition: the new school is stored, then FixuptblSchool
            ' reconciles collections and SchoolID.
            If Not (_tblSchool Is value) Then
                Dim previousValue As tblSchool = Me._tblSchool
                Me._tblSchool = value
                FixuptblSchool(previousValue)
                OnNavigationPropertyChanged("tblSchool")
            End If
        End Set
    End Property
    Private _tblSchool As tblSchool

#End Region

#Region "ChangeTracking"

    ''' <summary>
    ''' Added and Deleted states are kept; any other state becomes Modified, then the event is
    ''' raised with the property's name.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(propertyName As [String])
        If Me.ChangeTracker.State <> ObjectState.Added AndAlso Me.ChangeTracker.State <> ObjectState.Deleted Then
            Me.ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Navigation changes leave the state as it is; the fixups record them in OriginalValues
    ''' instead.
    ''' </summary>
    Protected Overridable Sub OnNavigationPropertyChanged(propertyName As [String])
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Created lazily. Each tracker swap moves the ObjectStateChanging handler, so only the current
    ''' tracker can trigger ClearNavigationProperties.
    ''' </summary>
    <DataMember()> Public Property ChangeTracker As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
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
    <NonSerialized()> Private _changeTracker As ObjectChangeTracker

    ''' <summary>
    ''' Entering Deleted clears both references, whose fixups detach this record from the position's
    ''' and the school's collections.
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
            Me._isDeserializing = value
        End Set
    End Property
    Private _isDeserializing As Boolean

    ''' <summary>
    ''' While the flag is set, the SchoolID and GovPosition setters keep their references and both
    ''' fixups return early, so members may arrive in any order.
    ''' </summary>
    <System.Runtime.Serialization.OnDeserializing()> _
    Public Sub OnDeserializingMethod(context As StreamingContext)
        Me.IsDeserializing = True
    End Sub

    ''' <summary>
    ''' Tracking is switched on only at the end of deserialization, after every member has been
    ''' read.
    ''' </summary>
    <System.Runtime.Serialization.OnDeserialized()> _
    Public Sub OnDeserializedMethod(context As StreamingContext)
        Me.IsDeserializing = False
        Me.ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    ''' <summary>
    ''' Uses the setters, not the fields, so each fixup runs and removes this record from its
    ''' parent's collection.
    ''' </summary>
    Protected Overridable Sub ClearNavigationProperties()
        Me.tblGovPosition = Nothing
        Me.tblSchool = Nothing

    End Sub

#End Region

#Region "Association Fixup"

    ''' <summary>
    ''' Removes this record from the old position's collection, adds it once to the new one and
    ''' copies GovPosition across. That assignment leaves the reference in place, because the key
    ''' now equals tblGovPosition.GovPosition.
    ''' </summary>
    Private Sub FixuptblGovPosition(previousValue As tblGovPosition)
        If Me.IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblGovPosCompositions.Contains(Me) Then
            previousValue.tblGovPosCompositions.Remove(Me)
        End If

        If Me.tblGovPosition IsNot Nothing Then
            If Not Me.tblGovPosition.tblGovPosCompositions.Contains(Me) Then
                Me.tblGovPosition.tblGovPosCompositions.Add(Me)
            End If

            Me.GovPosition = Me.tblGovPosition.GovPosition
        End If

        ' Restoring the reference held in OriginalValues removes that entry; any other change
        ' records previousValue. For example, position P swapped for Q records P, and swapping
        ' back to P removes the entry. A new parent that is not yet tracking is started.
        If Me.ChangeTracker.ChangeTrackingEnabled Then
            If Me.ChangeTracker.OriginalValues.ContainsKey("tblGovPosition") AndAlso Me.tblGovPosition Is Me.ChangeTracker.OriginalValues("tblGovPosition") Then
                Me.ChangeTracker.OriginalValues.Remove("tblGovPosition")
            Else
                Me.ChangeTracker.RecordOriginalValue("tblGovPosition", previousValue)
            End If
            If Me.tblGovPosition IsNot Nothing AndAlso Not Me.tblGovPosition.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblGovPosition.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same steps as FixuptblGovPosition for the school side, through
    ''' tblSchool.tblGovPosCompositions and SchoolID.
    ''' </summary>
    Private Sub FixuptblSchool(previousValue As tblSchool)
        If Me.IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblGovPosCompositions.Contains(Me) Then
            previousValue.tblGovPosCompositions.Remove(Me)
        End If

        If Me.tblSchool IsNot Nothing Then
            If Not Me.tblSchool.tblGovPosCompositions.Contains(Me) Then
                Me.tblSchool.tblGovPosCompositions.Add(Me)
            End If

            Me.SchoolID = Me.tblSchool.SchoolID
        End If

        If Me.ChangeTracker.ChangeTrackingEnabled Then
            If Me.ChangeTracker.OriginalValues.ContainsKey("tblSchool") AndAlso Me.tblSchool Is Me.ChangeTracker.OriginalValues("tblSchool") Then
                Me.ChangeTracker.OriginalValues.Remove("tblSchool")
            Else
                Me.ChangeTracker.RecordOriginalValue("tblSchool", previousValue)
            End If
            If Me.tblSchool IsNot Nothing AndAlso Not Me.tblSchool.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblSchool.StartTracking()
            End If
        End If
    End Sub

#End Region

End Class

End Namespace
