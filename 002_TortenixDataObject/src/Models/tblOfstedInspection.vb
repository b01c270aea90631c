' Defines a self-tracking entity for an Ofsted inspection keyed by a Guid, with foreign keys to a
' school and a grade and a reference to each of those parents. Foreign-key setters drop a parent
' reference that no longer matches the key, and navigation setters call a fixup that moves this
' inspection between the parents' tblOfstedInspections collections, copies the parent's key into
' the foreign key and records the previous reference. Every change flows through OnPropertyChanged
' or OnNavigationPropertyChanged to raise PropertyChanged. IsDeserializing suppresses fixups while
' a graph is rebuilt, and a transition to Deleted detaches both parents.
Imports System.ComponentModel
Imports System.Data.Entity.Infrastructure
Imports System.IO
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Formatters.Binary

Namespace Models

    ''' <summary>
    ''' No Metadata Documentation available.
    ''' </summary>
    <Serializable(), DataContract(IsReference:=True), KnownType(GetType(tblSchool)), KnownType(GetType(tblOfstedGrade))>
    Public Class tblOfstedInspection
        Implements IObjectWithChangeTracker, INotifyPropertyChanged

#Region "Primitive Properties"

        Private _ofstedInspectionID As Guid

        ''' <summary>
        ''' No Metadata Documentation available.
        ''' </summary>
        <DataMember()>
        Public Property OfstedInspectionID As Guid
            Get
                Return _ofstedInspectionID
            End Get
            Set(value As Guid)
                If Not Object.Equals(_ofstedInspectionID, value) Then
                    ' Once tracking is on, only an Added inspection may receive a new ID; a
                    ' tracked one in the Modified state throws.
                    If (ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added) Then
                        Throw New InvalidOperationException("The property 'OfstedInspectionID' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    _ofstedInspectionID = value
                    OnPropertyChanged("OfstedInspectionID")
                End If
            End Set
        End Property

        Private _schoolID As Guid
        ''' <summary>
        ''' No Metadata Documentation available.
        ''' </summary>
        <DataMember()>
        Public Property SchoolID As Guid
            Get
                Return _schoolID
            End Get
            Set(value As Guid)
                If Not Object.Equals(_schoolID, value) Then
                    ' The old key is recorded before the navigation reference is touched, so the
                    ' tracker holds the value as it was before this edit.
                    ChangeTracker.RecordOriginalValue("SchoolID", _schoolID)
                    If Not IsDeserializing Then
                        ' A parent that no longer matches is dropped. For example, with
                        ' tblSchool.SchoolID = A, setting SchoolID to B sets tblSchool to Nothing,
                        ' which removes this inspection from A's collection; setting A again
                        ' changes nothing.
                        If (tblSchool IsNot Nothing AndAlso Not Object.Equals(tblSchool.SchoolID, value)) Then
                            tblSchool = Nothing
                        End If
                    End If
                    _schoolID = value
                    OnPropertyChanged("SchoolID")
                End If
            End Set
        End Property

        Private _ofstedGrade As Guid
        ''' <summary>
        ''' No Metadata Documentation available.
        ''' </summary>
        <DataMember()>
        Public Property OfstedGrade As Guid
            Get
                Return _ofstedGrade
            End Get
            Set(value As Guid)
                If Not Object.Equals(_ofstedGrade, value) Then
                    ChangeTracker.RecordOriginalValue("OfstedGrade", _ofstedGrade)
                    If Not IsDeserializing Then
                        ' Same rule as SchoolID: a tblOfstedGrade whose OfstedGradeID differs from
                        ' the new key is detached through its setter and fixup.
                        If (tblOfstedGrade IsNot Nothing AndAlso Not Object.Equals(tblOfstedGrade.OfstedGradeID, value)) Then
                            tblOfstedGrade = Nothing
                        End If
                    End If
                    _ofstedGrade = value
                    OnPropertyChanged("OfstedGrade")
                End If
            End Set
        End Property

        Private _ofstedInspectionDate As Date

        ''' <summary>
        ''' No Metadata Documentation available.
        ''' </summary>
        <DataMember()>
        Public Property OfstedInspectionDate As Date
            Get
                Return _ofstedInspectionDate
            End Get
            Set(value As Date)
                If Not Object.Equals(_ofstedInspectionDate, value) Then
                    ChangeTracker.RecordOriginalValue("OfstedInspectionDate", _ofstedInspectionDate)
                    _ofstedInspectionDate = value
                    OnPropertyChanged("OfstedInspectionDate")
                End If
            End Set
        End Property

        Private _notes As String

        ''' <summary>
        ''' No Metadata Documentation available.
        ''' </summary>
        <DataMember()>
        Public Property Notes As String
            Get
                Return _notes
            End Get
            Set(value As String)
                If Not Object.Equals(_notes, value) Then
                    ChangeTracker.RecordOriginalValue("Notes", _notes)
                    _notes = value
                    OnPropertyChanged("Notes")
                End If
            End Set
        End Property

#End Region

        Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
            ' The Guid key is returned directly, unlike entities whose keys are not Guids.
            Return _ofstedInspectionID
        End Function

        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return "Ofsted Inspection"
        End Function

        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties

            Dim propList As New List(Of String)

            ' All four non-key properties are listed; OfstedInspectionID is excluded because it is
            ' locked once tracked.
            propList.Add("SchoolID")
            propList.Add("OfstedGrade")
            propList.Add("OfstedInspectionDate")
            propList.Add("Notes")

            Return propList

        End Function

        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType

            ' Matching is case-insensitive, so "SchoolID" and "schoolid" both map to tblSchool,
            ' and the key named OfstedGrade maps to tblOfstedGrade; other names return Nothing,
            ' and Nothing raises at ToLower.
            Select Case ForeignKeyPropertyName.ToLower
                Case "schoolid"
                    Return GetType(tblSchool)
                Case "ofstedgrade"
                    Return GetType(tblOfstedGrade)
                Case Else
                    ' Do nothing

            End Select

            Return Nothing

        End Function

        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            ' The name equals the tblOfstedInspections collection property on tblSchool and
            ' tblOfstedGrade that the fixups below modify.
            Return "tblOfstedInspections"
        End Function

        Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection

            Dim entType As Type = Entity.GetType

            ' Inspections hold no child collections, so every entity is rejected.
            Return False

        End Function

        Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection

            Dim entType As Type = Entity.GetType

            Return False

        End Function

        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            ' The copy carries the referenced school and grade as well, since both navigation
            ' properties are DataMembers.
            Dim serializer As New DataContractSerializer(GetType(tblOfstedInspection))
            Using stream As New MemoryStream()
                serializer.WriteObject(stream, Me)
                stream.Position = 0
                Return CType(serializer.ReadObject(stream), tblOfstedInspection)
            End Using
        End Function

#Region "Navigation Properties"

        Private _tblSchool As tblSchool

        ''' <summary>
        ''' No Metadata Documentation available.
        ''' </summary>
        <DataMember()>
        Public Property tblSchool As tblSchool
            Get
                Return _tblSchool
            End Get
            Set(value As tblSchool)
                If Not Object.ReferenceEquals(_tblSchool, value) Then
                    ' The field is assigned before the fixup, which reads the new parent through
                    ' the property and receives the old one as previousValue.
                    Dim previousValue As tblSchool = _tblSchool
                    _tblSchool = value
                    FixuptblSchool(previousValue)
                    OnNavigationPropertyChanged("tblSchool")
                End If
            End Set
        End Property

        Private _tblOfstedGrade As tblOfstedGrade

        ''' <summary>
        ''' No Metadata Documentation available.
        ''' </summary>
        <DataMember()>
        Public Property tblOfstedGrade As tblOfstedGrade
            Get
                Return _tblOfstedGrade
            End Get
            Set(value As tblOfstedGrade)
                If Not Object.ReferenceEquals(_tblOfstedGrade, value) Then
                    ' Same order as tblSchool: store the new grade, then fix up both ends with the
                    ' old one.
                    Dim previousValue As tblOfstedGrade = _tblOfstedGrade
                    _tblOfstedGrade = value
                    FixuptblOfstedGrade(previousValue)
                    OnNavigationPropertyChanged("tblOfstedGrade")
                End If
            End Set
        End Property

#End Region

#Region "INotifyPropertyChanged"

        Protected Overridable Sub OnPropertyChanged(propertyName As String)
            ' Added and Deleted are preserved; any other state becomes Modified, and this applies
            ' even when only a foreign key changed through a fixup.
            If ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted Then
                ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

#End Region

#Region "ChangeTracking"

#Disable Warning BC42105

        <NonSerialized()>
        Private _changeTracker As ObjectChangeTracker

        ''' <summary>
        ''' Made this property public to support Self Tracking Entity, 
        ''' and this property should not be used as a public API
        ''' </summary>

        <DataMember()>
        Public Property ChangeTracker As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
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

#Enable Warning BC42105

        Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
            ' A transition to Deleted detaches this inspection from both parents through
            ' ClearNavigationProperties.
            If e.NewState = ObjectState.Deleted Then
                ClearNavigationProperties()
            End If
        End Sub

        Private _isDeserializing As Boolean

        ''' <summary>
        ''' Property to determine if this object is deserializing. Inteneded use is for 
        ''' custom property change logic to not execute while deserializing.
        ''' </summary>
        Protected Property IsDeserializing As Boolean
            Get
                Return _isDeserializing
            End Get
            Private Set(value As Boolean)
                _isDeserializing = value
            End Set
        End Property

        <System.Runtime.Serialization.OnDeserializing()>
        Public Sub OnDeserializingMethod(context As StreamingContext)
            IsDeserializing = True
        End Sub

        <System.Runtime.Serialization.OnDeserialized()>
        Public Sub OnDeserializedMethod(context As StreamingContext)
            IsDeserializing = False
            ' Deserialized instances and Clone results come back tracked, so the ID is locked
            ' unless the state is Added.
            ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        Protected Overridable Sub ClearNavigationProperties()
            ' Setting each reference to Nothing runs the matching fixup, which removes this
            ' inspection from the parent's collection; SchoolID and OfstedGrade keep their values.
            Me.tblSchool = Nothing
            Me.tblOfstedGrade = Nothing
        End Sub

        ' This method is called by the Set accessor of each navigation property.
        ' This method keeps the opposite end of a bi-directional relationship in sync.
        Private Sub FixuptblSchool(previousValue As tblSchool)
            ' During deserialization both ends of the relationship are already in the serialized
            ' graph, so no collection edits or recorded values are needed.
            If IsDeserializing Then
                Return
            End If

            ' The inspection leaves the old school's collection only if it is present, so a school
            ' that never listed it is left unchanged.
            If (previousValue IsNot Nothing AndAlso previousValue.tblOfstedInspections.Contains(Me)) Then
                previousValue.tblOfstedInspections.Remove(Me)
            End If

            If tblSchool IsNot Nothing Then
                ' The Contains check prevents a second entry when the school's collection already
                ' holds this inspection.
                If Not tblSchool.tblOfstedInspections.Contains(Me) Then
                    tblSchool.tblOfstedInspections.Add(Me)
                End If
                ' Copying the key runs the SchoolID setter; because the value now matches
                ' tblSchool.SchoolID, that setter does not clear the reference again.
                SchoolID = tblSchool.SchoolID
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                ' If the stored original for tblSchool is the school just assigned, the change has
                ' been reverted and the entry is removed. For example, if school X is stored and X
                ' is assigned back, nothing stays recorded; otherwise the previous school is
                ' recorded.
                If ChangeTracker.OriginalValues.ContainsKey("tblSchool") AndAlso (ChangeTracker.OriginalValues("tblSchool") Is tblSchool) Then
                    ChangeTracker.OriginalValues.Remove("tblSchool")
                Else
                    ChangeTracker.RecordOriginalValue("tblSchool", previousValue)
                End If
                ' A newly referenced school that is not yet tracked is started here, so its later
                ' changes are recorded too.
                If (tblSchool IsNot Nothing AndAlso Not tblSchool.ChangeTracker.ChangeTrackingEnabled) Then
                    tblSchool.StartTracking()
                End If
            End If
        End Sub

        ' This method is called by the Set accessor of each navigation property.
        ' This method keeps the opposite end of a bi-directional relationship in sync.
        Private Sub FixuptblOfstedGrade(previousValue As tblOfstedGrade)
            ' Follows the same steps as FixuptblSchool for the grade: skip during deserialization,
            ' move between collections, copy OfstedGradeID, then record or clear the original
            ' reference.
            If IsDeserializing Then
                Return
            End If

            If (previousValue IsNot Nothing AndAlso previousValue.tblOfstedInspections.Contains(Me)) Then
                previousValue.tblOfstedInspections.Remove(Me)
            End If

            If tblOfstedGrade IsNot Nothing Then
                If Not tblOfstedGrade.tblOfstedInspections.Contains(Me) Then
                    tblOfstedGrade.tblOfstedInspections.Add(Me)
                End If
                ' Because the copied value matches tblOfstedGrade.OfstedGradeID, the OfstedGrade
                ' setter keeps the reference; setting the grade to Nothing leaves OfstedGrade
                ' unchanged.
                OfstedGrade = tblOfstedGrade.OfstedGradeID
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblOfstedGrade") AndAlso (ChangeTracker.OriginalValues("tblOfstedGrade") Is tblOfstedGrade) Then
                    ChangeTracker.OriginalValues.Remove("tblOfstedGrade")
                Else
                    ChangeTracker.RecordOriginalValue("tblOfstedGrade", previousValue)
                End If
                If (tblOfstedGrade IsNot Nothing AndAlso Not tblOfstedGrade.ChangeTracker.ChangeTrackingEnabled) Then
                    tblOfstedGrade.StartTracking()
                End If
            End If
        End Sub

#End Region

    End Class

End Namespace
