' Holds a link row joining a report discipline to a report comment: its own Guid key, plus one
' foreign-key Guid and one navigation reference for each parent. Setting a foreign key drops a
' navigation reference whose key no longer matches. Setting a navigation reference runs a fixup
' that moves this row between the parents' tblReportDisciplineComments collections, copies the
' parent key into the foreign key and records the old reference in the ObjectChangeTracker.
' Deserialization suppresses all fixup and enables tracking at the end, and a change to Deleted
' clears both references, which detaches the row from both parents.
Imports System.Runtime.Serialization
Imports System.ServiceModel
Imports System.Web
Imports System.IO
Imports Newtonsoft.Json
Imports System.ComponentModel

Namespace Models

    <Serializable()>
    <DataContract(IsReference:=True)>
    <KnownType(GetType(tblReportDiscipline))>
    <KnownType(GetType(tblReportComment))>
    Public Class tblReportDisciplineComment
        Implements IObjectWithChangeTracker
        Implements INotifyPropertyChanged

        ''' <summary>
        ''' Own key; the two Guids below are foreign keys matched against
        ''' tblReportDiscipline.ReportDiscipline and tblReportComment.ReportComment.
        ''' </summary>
        Private _reportDisciplineComment As Guid
        Private _reportDiscipline As Guid
        Private _reportComment As Guid

#Region "Navigation Properties"

        ''' <summary>
        ''' Fixup keeps ReportDiscipline equal to this object's key whenever the reference is set.
        ''' </summary>
        Private _tblReportDiscipline As tblReportDiscipline
        Private _tblReportComment As tblReportComment

#End Region

        ''' <summary>
        ''' Assigning Nothing to a Guid gives the default Guid, the same value the fields already
        ''' hold, so those two setters see no change and do nothing. Only the key assignment raises
        ''' PropertyChanged.
        ''' </summary>
        Public Sub New()
            ReportDisciplineComment = Guid.NewGuid()
            ReportDiscipline = Nothing
            ReportComment = Nothing
        End Sub

        Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
            Return _reportDisciplineComment
        End Function

#Region "IPrimaryKey"

        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return "Report Discipline Comment"
        End Function

        ''' <summary>
        ''' Only the two foreign keys are listed for binding; the row's own key and the navigation
        ''' references are not.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            Dim DataboundProperties As New List(Of String)
            DataboundProperties.Add("ReportDiscipline")
            DataboundProperties.Add("ReportComment")
            Return DataboundProperties
        End Function

        ''' <summary>
        ''' Maps a foreign-key name in any letter case to its parent type; for example,
        ''' "ReportComment" becomes "reportcomment" and yields tblReportComment. Unknown names
        ''' return Nothing, and a Nothing argument throws at ToLower.
        ''' </summary>
        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
            Select Case ForeignKeyPropertyName.ToLower()
                Case "reportdiscipline"
                    Return GetType(tblReportDiscipline)
                Case "reportcomment"
                    Return GetType(tblReportComment)
            End Select
            Return Nothing
        End Function

        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return "tblReportDisciplineComments"
        End Function

#Region "Collection Assignment"

        ''' <summary>
        ''' This type owns no child collections, so the method returns False for every entity.
        ''' </summary>
        Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
            Dim EntityType As Type = Entity.GetType()
            Return False
        End Function

        ''' <summary>
        ''' Returns False for every entity, for the same reason.
        ''' </summary>
        Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
            Dim EntityType As Type = Entity.GetType()
            Return False
        End Function

#End Region

#End Region

        'Performs a deep copy of the current object and its related objects.
        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            ' Serializes this row and reads it back in memory. IsReference keeps shared objects
            ' shared inside the copy, and fixup is suppressed while the copy is read.
            Dim serializer As New DataContractSerializer(GetType(tblReportDisciplineComment))

            Using ms As New MemoryStream()
                serializer.WriteObject(ms, Me)
                ' Rewinds the stream so ReadObject starts at the data just written.
                ms.Position = 0

                Return CType(serializer.ReadObject(ms), tblReportDisciplineComment)
            End Using
        End Function

#Region "Primitive Properties"

        <DataMember()>
        Public Property ReportDisciplineComment() As Guid
            Get
                Return _reportDisciplineComment
            End Get
            Set(value As Guid)
                ' The key may change only before tracking starts or while the state is Added;
                ' otherwise this throws before anything is assigned.
                If _reportDisciplineComment <> value Then
                    If (ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added) Then
                        Throw New InvalidOperationException("The property 'ReportDisciplineComment' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    _reportDisciplineComment = value
                    OnPropertyChanged("ReportDisciplineComment")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property ReportDiscipline() As Guid
            Get
                Return _reportDiscipline
            End Get
            Set(value As Guid)
                ' Order matters: the old Guid is recorded first, then a loaded tblReportDiscipline
                ' with a different key is dropped, then the field changes. For example, with a
                ' parent loaded under key A, setting B clears the reference, which removes this
                ' row from A's collection; setting A again keeps it. This is skipped while
                ' deserializing so the restored reference is not discarded.
                If _reportDiscipline <> value Then
                    ChangeTracker.RecordOriginalValue("ReportDiscipline", _reportDiscipline)
                    If (Not IsDeserializing) Then
                        If (Me.tblReportDiscipline IsNot Nothing AndAlso Me.tblReportDiscipline.ReportDiscipline <> value) Then
                            Me.tblReportDiscipline = Nothing
                        End If
                    End If
                    _reportDiscipline = value
                    OnPropertyChanged("ReportDiscipline")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property ReportComment() As Guid
            Get
                Return _reportComment
            End Get
            Set(value As Guid)
                ' Same sequence for the comment side: record the old Guid, drop a mismatched
                ' tblReportComment, then assign it and notify.
                If _reportComment <> value Then
                    ChangeTracker.RecordOriginalValue("ReportComment", _reportComment)
                    If (Not IsDeserializing) Then
                        If (Me.tblReportComment IsNot Nothing AndAlso Me.tblReportComment.ReportComment <> value) Then
                            Me.tblReportComment = Nothing
                        End If
                    End If
                    _reportComment = value
                    OnPropertyChanged("ReportComment")
                End If
            End Set
        End Property

#End Region

#Region "Navigation Properties"

        <DataMember()>
        Public Property tblReportDiscipline() As tblReportDiscipline
            Get
                ' Uses the Visual Basic form that assigns to the property name instead of a Return
                ' statement.
                tblReportDiscipline = _tblReportDiscipline
            End Get
            Set(value As tblReportDiscipline)
                ' Compares by reference. The field is assigned before fixup, so
                ' FixuptblReportDiscipline sees the new parent through the getter and gets the old
                ' one as previousValue.
                If _tblReportDiscipline IsNot value Then
                    Dim previousValue As tblReportDiscipline = _tblReportDiscipline
                    _tblReportDiscipline = value
                    FixuptblReportDiscipline(previousValue)
                    OnNavigationPropertyChanged("tblReportDiscipline")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property tblReportComment() As tblReportComment
            Get
                tblReportComment = _tblReportComment
            End Get
            Set(value As tblReportComment)
                ' Same pattern as tblReportDiscipline, with FixuptblReportComment doing the
                ' bookkeeping.
                If _tblReportComment IsNot value Then
                    Dim previousValue As tblReportComment = _tblReportComment
                    _tblReportComment = value
                    FixuptblReportComment(previousValue)
                    OnNavigationPropertyChanged("tblReportComment")
                End If
            End Set
        End Property

#End Region

#Region "- OnPropertyChanged -"

        Protected Overridable Sub OnPropertyChanged(propertyName As String)
            ' Added and Deleted are kept; any other state becomes Modified, including after the
            ' constructor's key assignment.
            If (Not (ChangeTracker.State = ObjectState.Added OrElse ChangeTracker.State = ObjectState.Deleted)) Then
                ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

#End Region

#Region "- Change Tracking -"

        <DataMember()>
        Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get
                ' Created on demand with the state-change handler attached, so ChangeTracker never
                ' returns Nothing.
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
        <NonSerialized()>
        Private _changeTracker As ObjectChangeTracker

        ''' <summary>
        ''' Deleted triggers ClearNavigationProperties, which sets both references to Nothing;
        ''' through fixup, that removes this row from both parents' collections.
        ''' </summary>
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

        <OnDeserialized()>
        Public Sub OnDeserializedMethod(context As StreamingContext)
            IsDeserializing = False
            ' Tracking starts only after the whole row has been read, so deserialized and cloned
            ' rows come back tracked.
            ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        Protected Overridable Sub ClearNavigationProperties()
            Me.tblReportDiscipline = Nothing
            Me.tblReportComment = Nothing
        End Sub

#End Region

#Region "- Fixup -"

        Private Sub FixuptblReportDiscipline(previousValue As tblReportDiscipline)
            ' While deserializing, nothing is moved between collections or recorded.
            If (IsDeserializing) Then
                Exit Sub
            End If
            ' Detaches from the old parent first. The Contains checks keep this row from being
            ' added twice or removed when it is absent.
            If (previousValue IsNot Nothing AndAlso previousValue.tblReportDisciplineComments.Contains(Me)) Then
                previousValue.tblReportDisciplineComments.Remove(Me)
            End If
            If (Me.tblReportDiscipline IsNot Nothing) Then
                If (Not Me.tblReportDiscipline.tblReportDisciplineComments.Contains(Me)) Then
                    Me.tblReportDiscipline.tblReportDisciplineComments.Add(Me)
                End If
                ' Copies the parent key into the foreign key through its setter. Since the
                ' reference already matches that key, the setter does not clear the reference
                ' again.
                Me.ReportDiscipline = Me.tblReportDiscipline.ReportDiscipline
            End If
            ' If the recorded original equals the new reference, the change has been undone and
            ' the entry is removed; otherwise previousValue is recorded. For example, A to B
            ' records A; a later change from B back to A finds A and removes the entry.
            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblReportDiscipline") _
                    AndAlso ChangeTracker.OriginalValues("tblReportDiscipline") Is Me.tblReportDiscipline Then
                    ChangeTracker.OriginalValues.Remove("tblReportDiscipline")
                Else
                    ChangeTracker.RecordOriginalValue("tblReportDiscipline", previousValue)
                End If
                ' A newly attached parent starts tracking so its later edits are recorded too.
                If (Me.tblReportDiscipline IsNot Nothing AndAlso Not Me.tblReportDiscipline.ChangeTracker.ChangeTrackingEnabled) Then
                    Me.tblReportDiscipline.StartTracking()
                End If
            End If
        End Sub

        Private Sub FixuptblReportComment(previousValue As tblReportComment)
            ' Mirrors FixuptblReportDiscipline for the comment parent: detach from the old parent,
            ' attach to the new one, copy its key and record the original reference.
            If (IsDeserializing) Then
                Exit Sub
            End If
            If (previousValue IsNot Nothing AndAlso previousValue.tblReportDisciplineComments.Contains(Me)) Then
                previousValue.tblReportDisciplineComments.Remove(Me)
            End If
            If (Me.tblReportComment IsNot Nothing) Then
                If (Not Me.tblReportComment.tblReportDisciplineComments.Contains(Me)) Then
                    Me.tblReportComment.tblReportDisciplineComments.Add(Me)
                End If
                Me.ReportComment = Me.tblReportComment.ReportComment
            End If
            If ChangeTracker.ChangeTrackingEnabled Then
                ' Same undo check as the discipline side: returning to the recorded original
                ' removes the entry instead of recording another value.
                If ChangeTracker.OriginalValues.ContainsKey("tblReportComment") _
                    AndAlso ChangeTracker.OriginalValues("tblReportComment") Is Me.tblReportComment Then
                    ChangeTracker.OriginalValues.Remove("tblReportComment")
                Else
                    ChangeTracker.RecordOriginalValue("tblReportComment", previousValue)
                End If
                If (Me.tblReportComment IsNot Nothing AndAlso Not Me.tblReportComment.ChangeTracker.ChangeTrackingEnabled) Then
                    Me.tblReportComment.StartTracking()
                End If
            End If
        End Sub

#End Region

    End Class

End Namespace
