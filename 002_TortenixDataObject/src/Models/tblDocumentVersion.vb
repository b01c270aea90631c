' Models one stored version of a document as a self-tracking entity, holding a version row, a
' stored image and a reference to its parent tblDocument. Every scalar setter compares the new
' value against the current one, hands the old value to the shared ObjectChangeTracker and then
' calls OnPropertyChanged, which marks the object Modified unless it is Added or Deleted. The
' tblDocument reference and the DocumentID foreign key are kept in step. Setting the reference
' runs FixuptblDocument, which moves this object between parents' tblDocumentVersions collections
' and copies the key, while setting a mismatching key drops the reference. Deserialization
' callbacks suspend that fix-up and switch tracking on once loading ends.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.Common
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel
Imports System.Data.Entity.Infrastructure
Imports System.Runtime.Serialization
Imports System.Data.Entity

Namespace Models


    ''' <summary>
    ''' DocumentVersion auditing object
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable(), DataContract(IsReference:=True), KnownType(GetType(tblDocument))>
    Public Class tblDocumentVersion
        Implements IObjectWithChangeTracker, INotifyPropertyChanged


#Region "Constructors"

        Public Sub New()
            ' A new random key is assigned through the property, not the field, so the key guard
            ' runs and PropertyChanged is raised; EntityKey later reads this same value from the
            ' backing field.
            Me.DocumentVersionID = Guid.NewGuid

            ' In VB, Nothing assigned to a Guid, Short or array gives the type's default, which
            ' already matches each backing field, so these three setters find no change and record
            ' nothing.
            Me.DocumentID = Nothing
            Me.DocumentImage = Nothing
            Me.DocumentVersion = Nothing
            ' Date.Now differs from the field's default date, so this setter does record an
            ' original value and calls OnPropertyChanged; local time is stored, not UTC.
            Me.VersionCreated = Date.Now

        End Sub


        Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
            ' Reads the backing field directly, so it returns the key without touching the change
            ' tracker.
            Return Me._documentVersionID
        End Function


        Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return "Document Version"
        End Function


        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            ' A fresh list is built on every call, so a caller may alter it freely;
            ' DocumentVersionID and DocumentImage are not among the names returned.
            Dim Properties As New List(Of String)

            Properties.Add("DocumentID")
            Properties.Add("DocumentVersion")
            Properties.Add("VersionCreated")

            Return Properties
        End Function


        ''' <summary>
        ''' Returns the datatype for a navigation property based on the "Foreign Key" that points to it.
        ''' </summary>
        ''' <param name="ForeignKeyPropertyName">Name of the Concurrency property</param>
        ''' <returns></returns>
        ''' <remarks>This method is necessary due to a bug in EF 4.1 that reports incorrect info about Foreign Key fields on the Model</remarks>
        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
            ' Lower-casing makes the match case-insensitive, so "DocumentID" and "documentid" both
            ' resolve to tblDocument and any other name yields Nothing; the argument must not be
            ' Nothing, since ToLower is called on it.
            Select Case ForeignKeyPropertyName.ToLower

                Case "documentid"
                    Return GetType(tblDocument)

                Case Else
                    Return Nothing
            End Select
        End Function


        Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return "tblDocumentVersions"
        End Function


        ''' <summary>
        ''' Add an Entity to the appropriate collection, based on its type.
        ''' </summary>
        ''' <param name="Entity"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection

            ' Entity must not be Nothing, since GetType is called on it; the Select Case that
            ' follows matches no type, so every entity ends at Return False.
            Dim EntityTypeName = Entity.GetType

            Select Case True


            End Select

            Return False
        End Function

        ''' <summary>
        ''' Remove an Entity from the appropriate collection, based on its type.
        ''' </summary>
        ''' <param name="Entity"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection

            ' Same shape as AddEntityToCollection: a non-Nothing entity is required for GetType,
            ' and the call returns False for every entity.
            Dim EntityTypeName = Entity.GetType

            Select Case True


            End Select

            Return False
        End Function


        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            ' Deep copy by a DataContract round trip through memory; the class's KnownType lets a
            ' linked tblDocument graph be written too, and IsReference keeps shared references
            ' shared within the copy.
            Dim ser As New DataContractSerializer(GetType(tblDocumentVersion))
            Using ms As New IO.MemoryStream
                ser.WriteObject(ms, Me)
                ' The stream must be rewound before reading, or ReadObject would start at the end
                ' of what was just written. During the read, OnDeserializingMethod suspends fix-up
                ' and OnDeserializedMethod then enables tracking on the copy.
                ms.Position = 0
                Return CType(ser.ReadObject(ms), tblDocumentVersion)
            End Using
        End Function

#End Region

#Region "Properties"

        '''<summary><para></para></summary>
        <DataMember()>
        Public Property DocumentVersionID() As Guid
            Get
                Return _documentVersionID
            End Get
            Set(value As Guid)
                ' Only an actual change runs the guard: once tracking is on, the key may change
                ' only while the tracker state is Added, otherwise InvalidOperationException is
                ' thrown before the field is touched.
                If (Not Object.Equals(_documentVersionID, value)) Then
                    If (ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added) Then _
                        Throw New InvalidOperationException("The property '" + "DocumentVersionID" + "' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    _documentVersionID = value
                    OnPropertyChanged("DocumentVersionID")
                End If
            End Set
        End Property
        Private _documentVersionID As Guid

        '''<summary><para></para></summary>
        <DataMember()>
        Public Property DocumentID() As Guid
            Get
                Return _documentID
            End Get
            Set(value As Guid)
                If (Not Object.Equals(_documentID, value)) Then
                    ' The old key is recorded before any other step so the tracker holds the value
                    ' as it was before this assignment.
                    ChangeTracker.RecordOriginalValue("DocumentID", _documentID)
                    ' While deserializing, the reference is left alone so that restoring stored
                    ' values cannot drop the stored parent.
                    If (Not IsDeserializing) Then
                        ' A parent whose own key differs from the new value no longer matches, so
                        ' it is cleared, and that assignment runs FixuptblDocument, removing this
                        ' version from the old parent's collection. Example: parent key A and new
                        ' value B, the reference becomes Nothing; new value A, the reference
                        ' stays.
                        If (Me.tblDocument IsNot Nothing AndAlso Not Object.Equals(Me.tblDocument.DocumentID, value)) Then
                            Me.tblDocument = Nothing
                        End If
                    End If
                    _documentID = value
                    OnPropertyChanged("DocumentID")
                End If
            End Set
        End Property
        Private _documentID As Guid

        '''<summary><para></para></summary>
        <DataMember()>
        Public Property DocumentVersion() As Short
            Get
                Return _documentVersion
            End Get
            Set(value As Short)
                ' Short holds -32768 to 32767, so wider version numbers must be narrowed by the
                ' caller before assignment.
                If (Not Object.Equals(_documentVersion, value)) Then
                    ChangeTracker.RecordOriginalValue("DocumentVersion", _documentVersion)
                    _documentVersion = value
                    OnPropertyChanged("DocumentVersion")
                End If
            End Set
        End Property
        Private _documentVersion As Short

        '''<summary><para></para></summary>
        <DataMember()>
        Public Property VersionCreated() As Date
            Get
                Return _versionCreated
            End Get
            Set(value As Date)
                If (Not Object.Equals(_versionCreated, value)) Then
                    ChangeTracker.RecordOriginalValue("VersionCreated", _versionCreated)
                    _versionCreated = value
                    OnPropertyChanged("VersionCreated")
                End If
            End Set
        End Property
        Private _versionCreated As Date

        '''<summary><para></para></summary>
        <DataMember()>
        Public Property DocumentImage() As Byte()
            Get
                Return _documentImage
            End Get
            Set(value As Byte())
                ' Arrays are compared by reference, not content: a new array with identical bytes
                ' counts as a change, while editing the current array in place bypasses this
                ' setter and records nothing.
                If (_documentImage IsNot value) Then
                    ChangeTracker.RecordOriginalValue("DocumentImage", _documentImage)
                    _documentImage = value
                    OnPropertyChanged("DocumentImage")
                End If
            End Set
        End Property
        Private _documentImage As Byte()

#End Region

#Region "Navigation Properties"

        <DataMember()>
        Public Property tblDocument() As tblDocument
            Get
                Return _tblDocument
            End Get
            Set(value As tblDocument)
                ' Reference equality decides the change, so assigning the same parent instance
                ' again does nothing.
                If (Not Object.ReferenceEquals(_tblDocument, value)) Then
                    Dim previousValue As tblDocument = _tblDocument
                    _tblDocument = value
                    ' The field is updated before fix-up so FixuptblDocument sees the new parent
                    ' in Me.tblDocument and the old one in previousValue.
                    FixuptblDocument(previousValue)
                    ' Navigation changes raise PropertyChanged without moving the state to
                    ' Modified; a key change made during fix-up marks it through the DocumentID
                    ' setter instead.
                    OnNavigationPropertyChanged("tblDocument")
                End If
            End Set
        End Property
        Private _tblDocument As tblDocument

#End Region

#Region "ChangeTracking"
#Region "INotifyPropertyChanged Members"

        ''' <summary>
        '''     This event is raised when a property on this object has been changed.
        ''' </summary>
        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        '''     This method is called by the Set accessor of each property.
        ''' </summary>
        Protected Overridable Sub OnPropertyChanged(propertyName As String)
            ' Added and Deleted are kept as they are, since an insert or delete already covers the
            ' edit; any other state becomes Modified before listeners are told.
            If (ChangeTracker.State <> ObjectState.Added _
                AndAlso ChangeTracker.State <> ObjectState.Deleted) Then
                ChangeTracker.State = ObjectState.Modified
            End If

            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub


        Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)

            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

#End Region

#Region "ChangeTracking"

        <DataMember()>
        Public Property ChangeTracker() As ObjectChangeTracker _
            Implements IObjectWithChangeTracker.ChangeTracker

            Get
                ' The tracker is created lazily on first access and wired to
                ' HandleObjectStateChanging, so every path that reads ChangeTracker gets one with
                ' the handler attached.
                If (_changeTracker Is Nothing) Then
                    _changeTracker = New ObjectChangeTracker()
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                Return _changeTracker
            End Get
            Set(value As ObjectChangeTracker)
                If (_changeTracker IsNot Nothing) Then
                    ' The handler is moved from the old tracker to the new one, so a replaced
                    ' tracker no longer clears this object's references; assigning Nothing leaves
                    ' the field empty until the getter recreates it.
                    RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                _changeTracker = value
                If (_changeTracker IsNot Nothing) Then
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
            End Set
        End Property
        ''' <summary>
        ''' Excluded from binary serialization; a DataContract copy still carries the tracker
        ''' through the DataMember property.
        ''' </summary>
        <NonSerialized()>
        Private _changeTracker As ObjectChangeTracker

        Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
            ' Entering Deleted detaches the parent reference, which through fix-up removes this
            ' version from the parent's collection.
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
            ' Set before members are read, so the DocumentID setter and FixuptblDocument skip
            ' their link maintenance while values are restored.
            IsDeserializing = True
        End Sub

        <OnDeserialized()>
        Public Sub OnDeserializedMethod(context As StreamingContext)
            IsDeserializing = False
            ' Runs after all members are loaded; reading ChangeTracker here creates a tracker if
            ' none was stored, and later edits are tracked from then on.
            ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        Protected Overridable Sub ClearNavigationProperties()
            Me.tblDocument = Nothing
        End Sub

#End Region

#End Region

        Private Sub FixuptblDocument(previousValue As tblDocument)
            ' During loading, neither collections nor original values are touched; the link is
            ' taken exactly as stored.
            If IsDeserializing Then
                Return
            End If

            ' Detaching from the previous parent first keeps this version from sitting in two
            ' parents' collections after a reassignment.
            If (previousValue IsNot Nothing AndAlso previousValue.tblDocumentVersions.Contains(Me)) Then
                previousValue.tblDocumentVersions.Remove(Me)
            End If

            If (Me.tblDocument IsNot Nothing) Then
                If (Not Me.tblDocument.tblDocumentVersions.Contains(Me)) Then
                    Me.tblDocument.tblDocumentVersions.Add(Me)
                End If

                ' Copying the parent's key keeps DocumentID in step; the DocumentID setter then
                ' sees a matching parent and does not clear the reference again.
                Me.DocumentID = Me.tblDocument.DocumentID
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                ' If the new parent is the one already recorded as original, the link is back
                ' where it started and the entry is dropped; otherwise the previous parent is
                ' recorded. Example: A to B records A, then B back to A finds A stored and removes
                ' it.
                If ChangeTracker.OriginalValues.ContainsKey("tblDocument") AndAlso (ChangeTracker.OriginalValues("tblDocument") Is Me.tblDocument) Then
                    ChangeTracker.OriginalValues.Remove("tblDocument")
                Else
                    ChangeTracker.RecordOriginalValue("tblDocument", previousValue)
                End If
                ' A parent not yet tracked is switched on so changes at both ends of the link are
                ' tracked together.
                If (Me.tblDocument IsNot Nothing AndAlso Not Me.tblDocument.ChangeTracker.ChangeTrackingEnabled) Then
                    Me.tblDocument.StartTracking()
                End If
            End If
        End Sub

    End Class
End Namespace
