' Keeps one full-time-equivalent entry for a teacher and tracks edits to it: the FTE figure, the
' date it applies from, its own Guid key and the teacher it belongs to. Scalar setters record the
' old value in the ObjectChangeTracker and move the state to Modified. Assigning the tblTeacher
' link runs FixuptblTeacher, which keeps the teacher's tblTeacherFTEs collection and the TeacherID
' foreign key in step. A move to Deleted, signalled by the tracker's ObjectStateChanging event,
' clears that link. The deserialization callbacks hold off link checks and fixups until the object
' is read, then switch tracking on.
Imports System.ComponentModel
Imports System.Runtime.Serialization

Namespace Models
<Serializable(), DataContract(IsReference:=True)> _
<KnownType(GetType(tblTeacher))> _
Public Class tblTeacherFTE
    Implements IObjectWithChangeTracker, INotifyPropertyChanged
    Private _teacherID As System.Guid
    Private _fTEDate As System.DateTime
    Private _fTE As Single
    Private _teacherFTE As System.Guid
    Private _tblTeacher As tblTeacher

    ''' <summary>
    ''' The key gets a fresh Guid first. The other three assignments pass type defaults (Guid.Empty,
    ''' DateTime.MinValue, 0) that equal the fields' initial values, so their setters see no change
    ''' and do nothing.
    ''' </summary>
    Public Sub New()
        TeacherFTE = System.Guid.NewGuid()


        TeacherID = System.Guid.Empty


        FTEDate = Nothing


        FTE = Nothing

    End Sub

    Public Function EntityKey() As System.Guid Implements IObjectWithChangeTracker.EntityKey
        Return _teacherFTE
    End Function
    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return "Teacher FTE"
    End Function
    ''' <summary>
    ''' Builds a new list on every call naming only the three editable scalar columns; the
    ''' TeacherFTE key and the tblTeacher link are left out.
    ''' </summary>
    Public Function GetDataboundProperties() As System.Collections.Generic.List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        Dim lst = New System.Collections.Generic.List(Of String)

        lst.Add("TeacherID")
        lst.Add("FTEDate")
        lst.Add("FTE")

        Return lst
    End Function
    ''' <summary>
    ''' Matching ignores case, so "TeacherID" and "teacherid" both give tblTeacher; any other name
    ''' gives Nothing, and a Nothing argument throws when ToLower is called on it.
    ''' </summary>
    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
        Select Case ForeignKeyPropertyName.ToLower()
            Case "teacherid"
                Return GetType(tblTeacher)
            Case Else
                Return Nothing
        End Select
    End Function
    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return "tblTeacherFTEs"
    End Function
    ''' <summary>
    ''' Returns False for any entity, as this record holds no child collections; the remove
    ''' counterpart below behaves the same.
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
    ''' Deep-copies through an in-memory DataContractSerializer round trip; because tblTeacher is a
    ''' data member and references are preserved, the linked teacher graph is copied too, and
    ''' OnDeserializedMethod leaves the copy with tracking on.
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone

        Dim serializer = New DataContractSerializer(GetType(tblTeacherFTE))
        Using memoryStream = New System.IO.MemoryStream()
            serializer.WriteObject(memoryStream, Me)
            ' Rewinds so ReadObject starts at the first written byte rather than at the end of the
            ' stream.
            memoryStream.Position = 0
            Return DirectCast(serializer.ReadObject(memoryStream), tblTeacherFTE)
        End Using

    End Function

    <DataMember()> _
    Public Property TeacherID() As System.Guid
        Set(value As Guid)
            ' The old value is recorded before the field changes. A linked teacher whose ID
            ' differs is dropped first, which takes this record out of its collection; when
            ' FixuptblTeacher assigns tblTeacher.TeacherID here the IDs match and the link stays.
            If Not Object.Equals(_teacherID, value) Then
                ChangeTracker.RecordOriginalValue("TeacherID", _teacherID)
                ' While deserializing, the mismatch check is skipped so values read from the
                ' stream are kept as read.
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
    Public Property FTEDate() As System.DateTime
        Set(value As DateTime)
            If Not Object.Equals(_fTEDate, value) Then
                ChangeTracker.RecordOriginalValue("FTEDate", _fTEDate)
                _fTEDate = value

                OnPropertyChanged("FTEDate")
            End If
        End Set
        Get
            Return _fTEDate
        End Get
    End Property

    <DataMember()> _
    Public Property FTE() As Single
        Set(value As Single)
            If Not Object.Equals(_fTE, value) Then
                ChangeTracker.RecordOriginalValue("FTE", _fTE)
                _fTE = value

                OnPropertyChanged("FTE")
            End If
        End Set
        Get
            Return _fTE
        End Get
    End Property

    <DataMember()> _
    Public Property TeacherFTE() As System.Guid
        Set(value As Guid)
            If Not Object.Equals(_teacherFTE, value) Then
                ' The key may change only while tracking is off or the object is still Added; an
                ' equal value never reaches this test.
                If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                    Throw New InvalidOperationException("The property 'TeacherFTE' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                _teacherFTE = value

                OnPropertyChanged("TeacherFTE")
            End If
        End Set
        Get
            Return _teacherFTE
        End Get
    End Property

    <DataMember()> _
    Public Property tblTeacher() As tblTeacher
        Set(value As tblTeacher)
            ' Reference comparison, so reassigning the same teacher does nothing; previousValue is
            ' kept so the fixup can detach from it.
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

    ''' <summary>
    ''' An Added or Deleted record keeps that state after further edits; only other states become
    ''' Modified. Navigation changes go through OnNavigationPropertyChanged and leave the state
    ''' alone.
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
    ''' Replacing the tracker moves the ObjectStateChanging subscription from the old tracker to the
    ''' new one; the getter creates one on first use, so this property never returns Nothing.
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
    ''' The field is skipped by runtime serialization; the tracker travels through the data-member
    ''' property above instead.
    ''' </summary>
    <NonSerialized()> _
    Private _changeTracker As ObjectChangeTracker

    ''' <summary>
    ''' Setting tblTeacher to Nothing runs the fixup, which removes this record from the teacher's
    ''' collection.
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
    <OnDeserializing()> _
    Public Sub OnDeserializingMethod(context As StreamingContext)

        IsDeserializing = True
    End Sub

    <OnDeserialized()> _
    Public Sub OnDeserializedMethod(context As StreamingContext)
        ' Ends the deserializing window and turns tracking on, which every Clone result passes
        ' through.
        IsDeserializing = False
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    Protected Overridable Sub ClearNavigationProperties()
        tblTeacher = Nothing
    End Sub

    ''' <summary>
    ''' Does nothing while deserializing; Contains guards stop a repeated fixup from adding twice or
    ''' removing what is absent.
    ''' </summary>
    Private Sub FixuptblTeacher(previousValue As tblTeacher)
        If IsDeserializing Then Return
        If previousValue IsNot Nothing Then

            If previousValue.tblTeacherFTEs.Contains(Me) Then

                previousValue.tblTeacherFTEs.Remove(Me)
            End If

        End If
        If tblTeacher IsNot Nothing Then


            If Not tblTeacher.tblTeacherFTEs.Contains(Me) Then
                tblTeacher.tblTeacherFTEs.Add(Me)

            End If

            ' Copies the teacher's key into the foreign key; unlinking leaves TeacherID as it was.
            TeacherID = tblTeacher.TeacherID
        End If

        ' If the link returns to its first recorded value the entry is dropped: teacher A to B
        ' records A, and then B back to A finds A recorded, removes it and leaves no link change.
        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblTeacher") AndAlso ChangeTracker.OriginalValues("tblTeacher") Is tblTeacher Then
                ChangeTracker.OriginalValues.Remove("tblTeacher")
            Else
                ChangeTracker.RecordOriginalValue("tblTeacher", previousValue)
            End If

            If tblTeacher IsNot Nothing AndAlso Not tblTeacher.ChangeTracker.ChangeTrackingEnabled Then
                tblTeacher.StartTracking()
            End If
        End If
    End Sub
End Class
End Namespace
