' Represents a transaction type with an abbreviation and a description; it owns a
' TrackableCollection of tblDebtorsLetter rows and reports edits to an ObjectChangeTracker. Scalar
' setters hand the old value to the tracker and flag the entity Modified through
' OnPropertyChanged, and the TransType key cannot change once tracked unless the state is Added.
' The letters collection is created lazily, and its CollectionChanged event drives
' FixuptblDebtorsLetters. That fixup points each added letter back at this type, starts its
' tracking and records the addition, and it unlinks removed letters and records their removal.
' AddEntityToCollection and RemoveEntityFromCollection route letters into that same collection,
' and the deserialization callbacks keep the fixup idle while a graph is read.
Option Strict Off
Imports System
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.IO

Namespace Models
    <Serializable()>
    <DataContract(IsReference:=True)>
    <KnownType(GetType(tblDebtorsLetter))>
    Public Class tblTransType
        Implements IObjectWithChangeTracker
        Implements INotifyPropertyChanged


        Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
            Return Nothing
        End Function

        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return "Trans Type"
        End Function

        ''' <summary>
        ''' Returns a new list on each call naming the abbreviation and description as the editable
        ''' columns; the TransType key and the letters collection are excluded.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            Dim lstProperties As New List(Of String)

            With lstProperties
                .Add("TransTypeAbbr")
                .Add("TransTypeDsc")
            End With
            Return lstProperties
        End Function

        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
            ' No foreign keys are matched here, so after the name is lower-cased (which throws on
            ' Nothing) every lookup returns Nothing.
            Select Case ForeignKeyPropertyName.ToLower

            End Select
            Return Nothing

        End Function

        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return ""
        End Function

        ''' <summary>
        ''' Select Case compares the exact runtime Type, so only an entity whose type is
        ''' tblDebtorsLetter itself is accepted; a subclass falls through to False.
        ''' </summary>
        Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
            Dim EntityName As Type = Entity.GetType
            Select Case EntityName
                Case GetType(tblDebtorsLetter)
                    ' Adding through the collection raises CollectionChanged, so
                    ' FixuptblDebtorsLetters sets the letter's tblTransType and records the
                    ' addition.
                    tblDebtorsLetters.Add(Entity)
                    Return True
            End Select

            Return False
        End Function


        Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
            Dim EntityName As Type = Entity.GetType
            Select Case EntityName
                Case GetType(tblDebtorsLetter)
                    ' Removal likewise runs the fixup, which unlinks the letter if it still points
                    ' here; True is returned even when the letter was not in the collection.
                    tblDebtorsLetters.Remove(Entity)
                    Return True
            End Select
            Return False
        End Function

        ''' <summary>
        ''' Makes a deep copy through an in-memory DataContractSerializer round trip. Because
        ''' tblDebtorsLetters and the tracker are data members, the letters are copied too, and the
        ''' copy starts out tracked after OnDeserializedMethod.
        ''' </summary>
        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            Dim ser As New DataContractSerializer(GetType(tblTransType))
            Using ms As New MemoryStream()
                ser.WriteObject(ms, Me)
                ms.Position = 0
                Return CType(ser.ReadObject(ms), tblTransType)
            End Using
        End Function


        Private _transType As Short
        <DataMember()>
        Public Property TransType() As Short
            Get
                Return _transType
            End Get
            Set(value As Short)
                If Not Object.Equals(_transType, value) Then
                    ' TransType is the key: changing it while tracked in any state other than
                    ' Added throws and leaves the old value in place.
                    If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                        Throw New InvalidOperationException("The property 'TransType' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    _transType = value
                    OnPropertyChanged("TransType")
                End If
            End Set
        End Property

        Private _transTypeAbbr As String
        <DataMember()>
        Public Property TransTypeAbbr() As String
            Get
                Return _transTypeAbbr
            End Get
            Set(value As String)
                ' Equal strings, including Nothing over Nothing, are ignored without logging.
                If Not Object.Equals(_transTypeAbbr, value) Then
                    ChangeTracker.RecordOriginalValue("TransTypeAbbr", _transTypeAbbr)
                    _transTypeAbbr = value
                    OnPropertyChanged("TransTypeAbbr")
                End If
            End Set
        End Property

        Private _transTypeDsc As String
        <DataMember()>
        Public Property TransTypeDsc() As String
            Get
                Return _transTypeDsc
            End Get
            Set(value As String)
                If Not Object.Equals(_transTypeDsc, value) Then
                    ChangeTracker.RecordOriginalValue("TransTypeDsc", _transTypeDsc)
                    _transTypeDsc = value
                    OnPropertyChanged("TransTypeDsc")
                End If
            End Set
        End Property

        Private _tblDebtorsLetters As TrackableCollection(Of tblDebtorsLetter)
        <DataMember()>
        Public Property tblDebtorsLetters() As TrackableCollection(Of tblDebtorsLetter)
            Get
                ' Created on first read with the fixup handler attached, so the getter never
                ' returns Nothing and every later add or remove is fixed up.
                If Me._tblDebtorsLetters Is Nothing Then
                    Me._tblDebtorsLetters = New TrackableCollection(Of tblDebtorsLetter)()
                    AddHandler Me._tblDebtorsLetters.CollectionChanged, AddressOf FixuptblDebtorsLetters
                End If
                Return Me._tblDebtorsLetters
            End Get
            Set(value As TrackableCollection(Of tblDebtorsLetter))
                If Not Object.ReferenceEquals(Me._tblDebtorsLetters, value) Then
                    ' Replacing the whole collection is refused while tracking is on, because the
                    ' swap would not go through the per-item fixup and tracking records.
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If

                    ' Moves the CollectionChanged subscription to the new collection so only the
                    ' current one drives the fixup. Items already in the new collection are not
                    ' fixed up by this swap.
                    If Me._tblDebtorsLetters IsNot Nothing Then
                        RemoveHandler Me._tblDebtorsLetters.CollectionChanged, AddressOf FixuptblDebtorsLetters
                    End If
                    Me._tblDebtorsLetters = value
                    If Me._tblDebtorsLetters IsNot Nothing Then
                        AddHandler Me._tblDebtorsLetters.CollectionChanged, AddressOf FixuptblDebtorsLetters
                    End If
                    ' Only the event is raised; the state is not set to Modified.
                    OnNavigationPropertyChanged("tblDebtorsLetters")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Any state other than Added or Deleted becomes Modified, and then listeners are told
        ''' which member changed.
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

        <NonSerialized()>
        Private _changeTracker As ObjectChangeTracker
        <DataMember()>
        Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get
                ' The tracker is created lazily, once, and hooked to HandleObjectStateChanging.
                If _changeTracker Is Nothing Then
                    _changeTracker = New ObjectChangeTracker()
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                Return _changeTracker
            End Get
            Set(ByVal value As ObjectChangeTracker)
                ' The old tracker is unhooked before the new one is hooked, so a replaced tracker
                ' no longer triggers clearing of the letters.
                If _changeTracker IsNot Nothing Then
                    RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                _changeTracker = value
                If _changeTracker IsNot Nothing Then
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
            End Set
        End Property

        Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
            ' Entering Deleted empties tblDebtorsLetters through ClearNavigationProperties.
            If e.NewState = ObjectState.Deleted Then
                ClearNavigationProperties()
            End If
        End Sub

        Private _isDeserializing As Boolean
        Protected Property IsDeserializing() As Boolean
            Get
                Return _isDeserializing
            End Get
            Private Set(value As Boolean)
                _isDeserializing = value
            End Set
        End Property


        <OnDeserializing()>
        Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
            ' Flags reading so FixuptblDebtorsLetters ignores the collection as it fills from the
            ' serialized data.
            IsDeserializing = True
        End Sub

        <OnDeserialized()>
        Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
            ' Ends reading and enables tracking, after which the letters collection can no longer
            ' be replaced.
            IsDeserializing = False
            ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        Protected Overridable Sub ClearNavigationProperties()
            ' Emptying the letters collection is the only navigation cleanup this type performs on
            ' deletion.
            Me.tblDebtorsLetters.Clear()
        End Sub

        Private Sub FixuptblDebtorsLetters(ByVal sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
            ' Items added during reading are taken as they are, without back-references or
            ' tracking records.
            If Me.IsDeserializing Then
                Return
            End If
            If e.NewItems IsNot Nothing Then
                For Each item As tblDebtorsLetter In e.NewItems
                    ' Each new letter is pointed back at this type, so the letter's side of the
                    ' link matches its membership in the collection.
                    item.tblTransType = Me

                    If ChangeTracker.ChangeTrackingEnabled Then
                        ' An untracked letter starts tracking before its addition is recorded, so
                        ' its later edits are captured as well.
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            item.StartTracking()
                        End If

                        ' The addition is recorded only when this type itself is tracked.
                        ChangeTracker.RecordAdditionToCollectionProperties("tblDebtorsLetters", item)
                    End If
                Next
            End If
            If e.OldItems IsNot Nothing Then
                For Each item As tblDebtorsLetter In e.OldItems
                    ' The back-reference is cleared only if it still points here, so a letter
                    ' already moved to another type keeps its new owner.
                    If ReferenceEquals(item.tblTransType, Me) Then
                        item.tblTransType = Nothing
                    End If

                    If ChangeTracker.ChangeTrackingEnabled Then
                        ' The removal is recorded against the collection only while tracking is
                        ' on.
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblDebtorsLetters", item)
                    End If
                Next
            End If
        End Sub
    End Class

End Namespace
