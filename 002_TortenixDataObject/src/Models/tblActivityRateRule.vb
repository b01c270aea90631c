' Holds one rule record keyed by a Guid, with ChangeFrom, ChangeTo and WithMatch text patterns, a
' byte count and a sequence number, and turns each pattern into an anchored regular expression.
' Every property setter goes through the same guard. Once change tracking is enabled and the state
' is not Added, any real change throws. Otherwise the value is stored and OnPropertyChanged marks
' the object Modified and raises PropertyChanged. The tracker is created lazily and hooked so a
' move to Deleted calls ClearNavigationProperties. Clone and the deserialization callbacks use
' DataContractSerializer, and tracking is switched on again after a copy is read back.
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports System.IO

Namespace Models

<Serializable()>
<DataContract(IsReference:=True)>
Public Class tblActivityRateRule
    Implements IObjectWithChangeTracker
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' ActivityRateRule, NumberToChange and SequenceNo are given their default values, so their
    ''' setters do nothing. The three strings start as Nothing, so assigning "" runs their setters,
    ''' which creates the ChangeTracker and calls OnPropertyChanged. Starting the strings at "" also
    ''' gives the Regex properties a non-null value to call Replace on.
    ''' </summary>
    Public Sub New()
        ActivityRateRule = Nothing
        ChangeFrom = ""
        ChangeTo = ""
        NumberToChange = 0
        SequenceNo = 0
        WithMatch = ""
    End Sub

    ''' <summary>
    ''' Each * wildcard becomes .* and the whole pattern is anchored at both ends. For example,
    ''' "AB*" becomes "^AB.*$", and "" becomes "^$", which matches only an empty string. Other
    ''' characters, such as ".", are not escaped and keep their regex meaning.
    ''' </summary>
    Public ReadOnly Property ChangeFromRegex() As String
        Get
            Return String.Format("^{0}$", ChangeFrom.Replace("*", ".*"))
        End Get
    End Property

    ''' <summary>
    ''' This is the same conversion as ChangeFromRegex. A value with no * gives an exact-match
    ''' pattern, so "X1" becomes "^X1$".
    ''' </summary>
    Public ReadOnly Property ChangeToRegex() As String
        Get
            Return String.Format("^{0}$", ChangeTo.Replace("*", ".*"))
        End Get
    End Property

    Public ReadOnly Property WithMatchRegex() As String
        Get
            Return String.Format("^{0}$", WithMatch.Replace("*", ".*"))
        End Get
    End Property

    ''' <summary>
    ''' Returns the backing Guid directly, without going through the ActivityRateRule getter.
    ''' </summary>
    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
        Return _activityRateRule
    End Function

    ''' <summary>
    ''' Returns a fixed label that is the same for every instance.
    ''' </summary>
    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return "Activity Rate Rule"
    End Function

    ''' <summary>
    ''' Returns a new empty list on each call, so no property is reported as databound.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        Dim properties As New List(Of String)
        Return properties
    End Function

    ''' <summary>
    ''' Returns Nothing for any name. The argument is still lowercased first, so passing Nothing
    ''' throws a NullReferenceException.
    ''' </summary>
    Public Function GetParentEntityType(ByVal ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
        Dim propertyName As String = ForeignKeyPropertyName.ToLower()
        Return Nothing
    End Function

    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return ""
    End Function

    ''' <summary>
    ''' Always returns False and leaves everything unchanged. Entity must not be Nothing, because
    ''' GetType is called on it.
    ''' </summary>
    Public Function AddEntityToCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
        Dim entityType As Type = Entity.GetType()
        Return False
    End Function

    Public Function RemoveEntityFromCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        Dim entityType As Type = Entity.GetType()
        Return False
    End Function

    ''' <summary>
    ''' Makes a deep copy by writing this object to memory and reading it back. IsReference:=True on
    ''' the class keeps shared references shared within the copied graph.
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        Dim serializer As New DataContractSerializer(GetType(tblActivityRateRule))
        Using stream As New MemoryStream()
            serializer.WriteObject(stream, Me)
            ' The stream must be rewound after writing, or ReadObject would start at the end and
            ' find no data.
            stream.Position = 0
            Return DirectCast(serializer.ReadObject(stream), tblActivityRateRule)
        End Using
    End Function

    #Region "Primitive Properties"

    <DataMember()>
    Public Property ActivityRateRule() As Global.System.Guid
        Get
            Return _activityRateRule
        End Get
        Set(value As Global.System.Guid)
            ' An equal value returns early, so setting the same value never raises PropertyChanged
            ' or marks the object Modified.
            If (Object.Equals(_activityRateRule, value) = False) Then

                ' Changes are allowed while tracking is off or the object is still Added. In any
                ' other tracked state a real change throws, and the stored value and state are
                ' left untouched.
                If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                    Throw New InvalidOperationException("The property 'ActivityRateRule' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                _activityRateRule = value
                OnPropertyChanged("ActivityRateRule")
            End If
        End Set
    End Property
    Private _activityRateRule As Global.System.Guid

    ''' <summary>
    ''' SequenceNo uses the same key guard, as does every primitive property here. A tracked object
    ''' that is not Added therefore cannot change any of these six values.
    ''' </summary>
    <DataMember()>
    Public Property SequenceNo() As Global.System.Int32
        Get
            Return _sequenceNo
        End Get
        Set(value As Global.System.Int32)
            If (Object.Equals(_sequenceNo, value) = False) Then

                If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                    Throw New InvalidOperationException("The property 'SequenceNo' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                _sequenceNo = value
                OnPropertyChanged("SequenceNo")
            End If
        End Set
    End Property
    Private _sequenceNo As Global.System.Int32

    <DataMember()>
    Public Property ChangeFrom() As Global.System.String
        Get
            Return _changeFrom
        End Get
        Set(value As Global.System.String)
            If (Object.Equals(_changeFrom, value) = False) Then

                If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                    Throw New InvalidOperationException("The property 'ChangeFrom' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                _changeFrom = value
                OnPropertyChanged("ChangeFrom")
            End If
        End Set
    End Property
    Private _changeFrom As Global.System.String

    <DataMember()>
    Public Property ChangeTo() As Global.System.String
        Get
            Return _changeTo
        End Get
        Set(value As Global.System.String)
            If (Object.Equals(_changeTo, value) = False) Then

                If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                    Throw New InvalidOperationException("The property 'ChangeTo' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                _changeTo = value
                OnPropertyChanged("ChangeTo")
            End If
        End Set
    End Property
    Private _changeTo As Global.System.String

    ''' <summary>
    ''' Stored as a Byte, so NumberToChange is limited to 0 through 255.
    ''' </summary>
    <DataMember()>
    Public Property NumberToChange() As Global.System.Byte
        Get
            Return _numberToChange
        End Get
        Set(value As Global.System.Byte)
            If (Object.Equals(_numberToChange, value) = False) Then

                If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                    Throw New InvalidOperationException("The property 'NumberToChange' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                _numberToChange = value
                OnPropertyChanged("NumberToChange")
            End If
        End Set
    End Property
    Private _numberToChange As Global.System.Byte

    <DataMember()>
    Public Property WithMatch() As Global.System.String
        Get
            Return _withMatch
        End Get
        Set(value As Global.System.String)
            If (Object.Equals(_withMatch, value) = False) Then

                If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                    Throw New InvalidOperationException("The property 'WithMatch' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                _withMatch = value
                OnPropertyChanged("WithMatch")
            End If
        End Set
    End Property
    Private _withMatch As Global.System.String

    #End Region

    #Region "Change Tracking"

    ''' <summary>
    ''' Added and Deleted states are kept as they are; any other state becomes Modified. For
    ''' example, an Unchanged object whose ChangeTo is edited becomes Modified, while an Added one
    ''' stays Added.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
        If (ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted) Then
            ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Raises the notification without changing the tracker state.
    ''' </summary>
    Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' The event is declared Private, so handlers can only subscribe through an
    ''' INotifyPropertyChanged reference.
    ''' </summary>
    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    <DataMember()>
    Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            ' The tracker is created on first access. This means callers such as the setters never
            ' see Nothing from this getter.
            If (_changeTracker Is Nothing) Then
                _changeTracker = New ObjectChangeTracker()
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
        End Get
        Set(value As ObjectChangeTracker)
            ' The handler is removed from the old tracker before it is replaced, so that tracker
            ' no longer triggers ClearNavigationProperties. Assigning Nothing is allowed, and the
            ' next get then creates a fresh tracker.
            If (Not (_changeTracker) Is Nothing) Then
                RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            _changeTracker = value
            If (Not (_changeTracker) Is Nothing) Then
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
        End Set
    End Property
    ''' <summary>
    ''' NonSerialized only affects formatter-based serialization. DataContractSerializer carries the
    ''' tracker through the ChangeTracker DataMember property instead.
    ''' </summary>
    <NonSerialized()>
    Private _changeTracker As ObjectChangeTracker

    Private Sub HandleObjectStateChanging(ByVal sender As Object, ByVal e As ObjectStateChangingEventArgs)
        ' Only a transition to Deleted clears navigation properties; all other state changes are
        ' ignored.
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

    ''' <summary>
    ''' Sets the flag before DataContractSerializer starts filling in members.
    ''' </summary>
    <OnDeserializing()>
    Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
        IsDeserializing = True
    End Sub

    <OnDeserialized()>
    Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
        ' Turns tracking back on after the members are read, so the key guard only starts to apply
        ' after deserialization finishes.
        IsDeserializing = False
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    ''' <summary>
    ''' Does nothing in this class. It is Overridable so a derived type can supply the clearing that
    ''' runs on deletion.
    ''' </summary>
    Protected Overridable Sub ClearNavigationProperties()
    End Sub

    #End Region

End Class

End Namespace
