' Keeps one pay-scale placement for a teacher (which scale, which point on it, and from what date)
' and tracks edits to it. Two links, tblTeacher and tblPayScale, each own a foreign key
' (TeacherID, PayScale) and a fixup routine that keeps the parent's tblTeacherPayScales collection
' and that key in step. Scalar setters record original values and mark the record Modified; a move
' to Deleted, seen through the tracker's ObjectStateChanging event, clears both links.
' Deserialization callbacks suspend link checks and fixups until the object is read, then enable
' tracking. HandleCascadeDelete lets another object's state change mark this record deleted.
Imports System.ComponentModel
Imports System.Runtime.Serialization

Namespace Models
<Serializable(), DataContract(IsReference:=True)> _
<KnownType(GetType(tblTeacher))> _
<KnownType(GetType(tblPayScale))> _
Public Class tblTeacherPayScale
    Implements IObjectWithChangeTracker, INotifyPropertyChanged
    Private _teacherID As System.Guid
    Private _payScale As System.Guid
    Private _effectiveDate As System.DateTime
    Private _payScalePoint As Byte
    Private _teacherPayscale As System.Guid
    Private _tblTeacher As tblTeacher
    Private _tblPayScale As tblPayScale

    ''' <summary>
    ''' The key is set first; the rest pass values equal to the fields' defaults (New Guid() is
    ''' Guid.Empty, Nothing is 0 for Byte and DateTime.MinValue for the date), so those setters see
    ''' no change and record nothing.
    ''' </summary>
    Public Sub New()
        TeacherPayscale = System.Guid.NewGuid()


        TeacherID = New System.Guid()


        PayScale = New System.Guid()


        PayScalePoint = Nothing


        EffectiveDate = Nothing

    End Sub

    Public Function EntityKey() As System.Guid Implements IObjectWithChangeTracker.EntityKey
        Return _teacherPayscale
    End Function
    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return "Teacher Pay Scale"
    End Function
    ''' <summary>
    ''' Lists the four editable scalar columns in a fresh list each call; the key and both links are
    ''' excluded.
    ''' </summary>
    Public Function GetDataboundProperties() As System.Collections.Generic.List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        Dim lst = New System.Collections.Generic.List(Of String)

        lst.Add("TeacherID")
        lst.Add("PayScale")
        lst.Add("EffectiveDate")
        lst.Add("PayScalePoint")

        Return lst
    End Function
    ''' <summary>
    ''' Case-insensitive: each foreign-key name maps to its parent type, anything else gives
    ''' Nothing, and a Nothing argument throws at ToLower.
    ''' </summary>
    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
        Select Case ForeignKeyPropertyName.ToLower()
            Case "teacherid"
                Return GetType(tblTeacher)
            Case "payscale"
                Return GetType(tblPayScale)
            Case Else
                Return Nothing
        End Select
    End Function
    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return "tblTeacherPayScales"
    End Function
    ''' <summary>
    ''' Returns False for every entity; this record keeps no child collections.
    ''' </summary>
    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
        Dim et As Type = Entity.GetType()
        Return False
    End Function
    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        Dim et As Type = Entity.GetType()
        Return False
    End Function

    ''' <summary>
    ''' Serializes to memory and reads back; both links are data members, so linked teacher and
    ''' pay-scale graphs are copied with it, and the copy comes out with tracking enabled.
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone

        Dim serializer = New DataContractSerializer(GetType(tblTeacherPayScale))
        Using memoryStream = New System.IO.MemoryStream()
            serializer.WriteObject(memoryStream, Me)
            ' Rewinds to the start so ReadObject sees what WriteObject just wrote.
            memoryStream.Position = 0
            Return DirectCast(serializer.ReadObject(memoryStream), tblTeacherPayScale)
        End Using

    End Function

    <DataMember()> _
    Public Property TeacherID() As System.Guid
        Set(value As Guid)
            ' Records the old key, then drops a linked teacher whose ID differs, so the foreign
            ' key and link cannot disagree; outside deserialization only.
            If Not Object.Equals(_teacherID, value) Then
                ChangeTracker.RecordOriginalValue("TeacherID", _teacherID)
                If (Not IsDeserializing) Then

                    If tblTeacher IsNot Nothing AndAlso Not Object.Equals(tblTeacher.TeacherID, value) Then
                        tblTeacher = Nothing
                    End If
                End If
                _teacherID = value

                OnPropertyChanged("TeacherID")
            End If
        End Set
        Get
            Return _teacherID
        End Get
    End Property


    <DataMember()> _
    Public Property PayScale() As System.Guid
        Set(value As Guid)
            ' Same rule for the pay scale: a linked tblPayScale whose PayScale differs from the
            ' new value is unlinked before the field changes, while the value FixuptblPayScale
            ' copies in always matches and keeps the link.
            If Not Object.Equals(_payScale, value) Then
                ChangeTracker.RecordOriginalValue("PayScale", _payScale)
                If (Not IsDeserializing) Then

                    If tblPayScale IsNot Nothing AndAlso Not Object.Equals(tblPayScale.PayScale, value) Then
                        tblPayScale = Nothing
                    End If
                End If
                _payScale = value

                OnPropertyChanged("PayScale")
            End If
        End Set
        Get
            Return _payScale
        End Get
    End Property

    <DataMember()> _
    Public Property EffectiveDate() As System.DateTime
        Set(value As DateTime)
            If Not Object.Equals(_effectiveDate, value) Then
                ChangeTracker.RecordOriginalValue("EffectiveDate", _effectiveDate)
                _effectiveDate = value

                OnPropertyChanged("EffectiveDate")
            End If
        End Set
        Get
            Return _effectiveDate
        End Get
    End Property

    <DataMember()> _
    Public Property PayScalePoint() As Byte
        Set(value As Byte)
            ' Byte limits the point to 0 through 255; a wider value fails at the caller's
            ' conversion, not here.
            If Not Object.Equals(_payScalePoint, value) Then
                ChangeTracker.RecordOriginalValue("PayScalePoint", _payScalePoint)
                _payScalePoint = value

                OnPropertyChanged("PayScalePoint")
            End If
        End Set
        Get
            Return _payScalePoint
        End Get
    End Property

    <DataMember()> _
    Public Property TeacherPayscale() As System.Guid
        Set(value As Guid)
            ' The key is fixed once tracking is on, unless the record is still Added; otherwise
            ' the assignment throws.
            If Not Object.Equals(_teacherPayscale, value) Then
                If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                    Throw New InvalidOperationException("The property 'TeacherPayscale' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                _teacherPayscale = value

                OnPropertyChanged("TeacherPayscale")
            End If
        End Set
        Get
            Return _teacherPayscale
        End Get
    End Property

    <DataMember()> _
    Public Property tblTeacher() As tblTeacher
        Set(value As tblTeacher)
            ' Only a different reference triggers fixup and notification; the old teacher is
            ' passed on so it can be detached.
            If _tblTeacher IsNot value Then
                Dim previousValue As tblTeacher = Me._tblTeacher
                _tblTeacher = value
                FixuptblTeacher(previousValue)
                OnNavigationPropertyChanged("tblTeacher")
            End If
        End Set
        Get
            Return _tblTeacher
        End Get
    End Property

    <DataMember()> _
    Public Property tblPayScale() As tblPayScale
        Set(value As tblPayScale)
            ' Same pattern as tblTeacher, feeding FixuptblPayScale with the replaced pay scale.
            If _tblPayScale IsNot value Then
                Dim previousValue As tblPayScale = Me._tblPayScale
                _tblPayScale = value
                FixuptblPayScale(previousValue)
                OnNavigationPropertyChanged("tblPayScale")
            End If
        End Set
        Get
            Return _tblPayScale
        End Get
    End Property

    ''' <summary>
    ''' Added and Deleted are preserved; any other state becomes Modified on a scalar edit.
    ''' </summary>
    Protected Overridable Overloads Sub OnPropertyChanged(propertyName As String)
        If ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted Then
            ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Protected Overridable Overloads Sub OnNavigationPropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub
    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' Swapping trackers rewires the ObjectStateChanging handler so only the current tracker can
    ''' clear links; a first read creates one, so callers never get Nothing.
    ''' </summary>
    <DataMember()> _
    Public Property ChangeTracker As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Set(value As ObjectChangeTracker)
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
    ''' Excluded from runtime serialization; the data-member property carries the tracker.
    ''' </summary>
    <NonSerialized()> _
    Private _changeTracker As ObjectChangeTracker

    ''' <summary>
    ''' A move to Deleted unlinks both parents, which removes this record from each parent's
    ''' collection.
    ''' </summary>
    Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)

        If e.NewState = ObjectState.Deleted Then
            ClearNavigationProperties()
        End If
    End Sub
    ''' <summary>
    ''' When subscribed to another object's ObjectStateChanging, it marks this record deleted as
    ''' soon as that object moves to Deleted; other states are ignored.
    ''' </summary>
    Friend Sub HandleCascadeDelete(sender As Object, e As ObjectStateChangingEventArgs)
        If e.NewState = ObjectState.Deleted Then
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
    ''' <summary>
    ''' Raised before members are read, so setters called during reading skip link checks and
    ''' fixups.
    ''' </summary>
    <OnDeserializing()> _
    Public Sub OnDeserializingMethod(context As StreamingContext)

        IsDeserializing = True
    End Sub

    <OnDeserialized()> _
    Public Sub OnDeserializedMethod(context As StreamingContext)
        ' Closes the deserializing window and enables tracking on the rebuilt object.
        IsDeserializing = False
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    ''' <summary>
    ''' Each assignment runs its own fixup, so both parents lose this record and original link
    ''' values are recorded when tracking is on.
    ''' </summary>
    Protected Overridable Sub ClearNavigationProperties()
        tblTeacher = Nothing
        tblPayScale = Nothing
    End Sub

    ''' <summary>
    ''' Skipped during deserialization; the Contains checks make detach and attach safe to repeat.
    ''' </summary>
    Private Sub FixuptblTeacher(previousValue As tblTeacher)
        If IsDeserializing Then Return
        If previousValue IsNot Nothing Then

            If previousValue.tblTeacherPayScales.Contains(Me) Then

                previousValue.tblTeacherPayScales.Remove(Me)
            End If

        End If
        If tblTeacher IsNot Nothing Then


            If Not tblTeacher.tblTeacherPayScales.Contains(Me) Then
                tblTeacher.tblTeacherPayScales.Add(Me)

            End If

            ' Copies the teacher's key into TeacherID; clearing the link leaves the key unchanged.
            TeacherID = tblTeacher.TeacherID
        End If

        ' An original link is recorded once and forgotten if the link returns to it: teacher A to
        ' B stores A; B back to A finds A stored and current, so the entry is removed.
        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblTeacher") AndAlso ChangeTracker.OriginalValues("tblTeacher") Is tblTeacher Then
                ChangeTracker.OriginalValues.Remove("tblTeacher")
            Else
                ChangeTracker.RecordOriginalValue("tblTeacher", previousValue)
            End If

            ' A newly linked teacher not yet tracked starts tracking so its own edits are
            ' recorded.
            If tblTeacher IsNot Nothing AndAlso Not tblTeacher.ChangeTracker.ChangeTrackingEnabled Then
                tblTeacher.StartTracking()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Mirrors FixuptblTeacher for the pay-scale link and its collection.
    ''' </summary>
    Private Sub FixuptblPayScale(previousValue As tblPayScale)
        If IsDeserializing Then Return
        If previousValue IsNot Nothing Then

            If previousValue.tblTeacherPayScales.Contains(Me) Then


                previousValue.tblTeacherPayScales.Remove(Me)
            End If

        End If
        If tblPayScale IsNot Nothing Then


            If Not tblPayScale.tblTeacherPayScales.Contains(Me) Then
                tblPayScale.tblTeacherPayScales.Add(Me)

            End If
            ' Copies the pay scale's key into the PayScale foreign key; the setter sees it matches
            ' the link and keeps it.
            PayScale = tblPayScale.PayScale
        End If
        ' Same original-value rule under the "tblPayScale" key: a round trip back to the first pay
        ' scale leaves no recorded change.
        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblPayScale") AndAlso ChangeTracker.OriginalValues("tblPayScale") Is tblPayScale Then
                ChangeTracker.OriginalValues.Remove("tblPayScale")
            Else
                ChangeTracker.RecordOriginalValue("tblPayScale", previousValue)
            End If

            ' Starts tracking on a newly linked pay scale that is not yet tracked.
            If tblPayScale IsNot Nothing AndAlso Not tblPayScale.ChangeTracker.ChangeTrackingEnabled Then
                tblPayScale.StartTracking()
            End If
        End If
    End Sub
End Class
End Namespace
