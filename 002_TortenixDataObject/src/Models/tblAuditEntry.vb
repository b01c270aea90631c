' Collects per-field detail rows describing inserts and changes to other tracked entities, as a
' self-tracking audit entity. Callers build it with a user and function key, then pass each field
' to AddInsertedRecordFieldEntry or AddModifiedRecordFieldEntry, which choose a string or Guid
' path by runtime type, format the values and append tblAuditEntryDetail rows with rising Position
' numbers. Guid fields are turned into readable text through the audited entity's
' GetParentEntityType and DatabaseMetaData.GetRecordDsc, and the raw keys are kept on the row.
' Scalar setters record original values in the shared ObjectChangeTracker and mark the entity
' Modified. The details collection is wired to a fixup handler that sets each row's back-reference
' and records additions and removals while tracking is on.
Imports System.ServiceModel
Imports System.Data.Entity
Imports System.Runtime.Serialization
Imports System.Linq.Expressions
Imports System.IO
Imports System.Xml.Serialization
Imports System.ComponentModel

Namespace Models
    <Serializable()>
    <DataContract(IsReference:=True)>
    <KnownType(GetType(tblAuditEntryDetail))>
    Public Class tblAuditEntry
        Implements IObjectWithChangeTracker, INotifyPropertyChanged
#Region "Constructor"
        ''' <summary>
        ''' Leaves every field at its default and does not call StartTracking, so no values or state
        ''' are set up here.
        ''' </summary>
        Sub New()
        End Sub

        Sub New(UserId As Guid?, FunctionKey As String)
            ' The AuditEntryID setter accepts a key change while tracking is on only in the Added
            ' state, so the assignments below rely on the state StartTracking leaves.
            Me.StartTracking()
            ' Each entry gets a fresh key, and detail rows copy it into their own AuditEntryID.
            Me.AuditEntryID = Guid.NewGuid
            ' Now is local time, and the full time of day is stored, not just the date.
            Me.EntryDate = Now
            Me.EntryDsc = ""
            ' These one-letter codes are only defaults, and callers may overwrite them through the
            ' public setters after construction.
            Me.EntryType = "V"
            Me.UserID = UserId
            Me.RecordDsc = ""
            Me.RecordKey = ""
            Me.FunctionKey = FunctionKey
            Me.SourceType = "A"
            Me.InternalOnly = False
        End Sub
#End Region

        ''' <summary>
        ''' Gives the fixed words stored in detail narratives for Boolean fields, so true and false
        ''' always appear as "True" and "False".
        ''' </summary>
        Private Function GetBoolString(b As Boolean) As String
            If b Then
                Return "True"
            Else
                Return "False"
            End If
        End Function

        ''' <summary>
        ''' An empty string stands both for a missing date and for an original date blanked because
        ''' it equals the new one.
        ''' </summary>
        Private Function GetNullableDateString(d As DateTime?) As String
            If d.HasValue Then
                Return Me.GetDateString(d.Value)
            Else
                Return ""
            End If
        End Function

        Private Function GetDateString(d As DateTime) As String
            ' Only day, month and year are kept, so two values that differ only in time of day
            ' produce identical text.
            Return Format(d, "dd-MM-yyyy")
        End Function

        ''' <summary>
        ''' Chooses a formatter from the runtime type of the original value, or of the new value
        ''' when the original is DBNull. When both are DBNull, T stays Nothing and no detail row is
        ''' added. A type outside the cases below also adds nothing.
        ''' </summary>
        Public Sub AddModifiedRecordFieldEntry(ctx As Entities, Entity As IObjectWithChangeTracker, fieldName As String, OriginalValue As Object, NewValue As Object)
            Dim T As Type = Nothing
            If Not IsDBNull(OriginalValue) Then
                T = OriginalValue.GetType
            ElseIf Not IsDBNull(NewValue) Then
                T = NewValue.GetType
            End If

            If Not T Is Nothing Then
                Select Case T
                    ' DBNull.ToString returns an empty string, so an original DBNull and a new
                    ' value of 42 give the narratives "" and "42".
                    Case (GetType(String)), (GetType(Byte)), (GetType(Short)), (GetType(Integer)), (GetType(Long)), (GetType(Single)), (GetType(Double)), (GetType(Decimal))
                        Me.AddModifiedRecordFieldEntryString(fieldName, OriginalValue.ToString, NewValue.ToString)
                    Case (GetType(Boolean))
                        ' Each side is formatted on its own, so a DBNull side becomes "" while the
                        ' other side still shows "True" or "False".
                        Me.AddModifiedRecordFieldEntryString(fieldName, If(IsDBNull(OriginalValue), "", Me.GetBoolString(CBool(OriginalValue))), If(IsDBNull(NewValue), "", Me.GetBoolString(CBool(NewValue))))
                    Case (GetType(Date)), (GetType(DateTime?))
                        Dim d1 As Date? = Nothing
                        If Not IsDBNull(OriginalValue) Then
                            d1 = CType(OriginalValue, Date?)
                        End If
                        Dim d2 As Date? = Nothing
                        If Not IsDBNull(NewValue) Then
                            d2 = CType(NewValue, Date?)
                        End If
                        ' When both dates are present and equal, the original is blanked, so the
                        ' row shows an empty old value and the formatted new one. The comparison
                        ' uses the full Date including time, while the text shows only the day.
                        If d1.HasValue And d2.HasValue Then
                            If d1.Value = d2.Value Then
                                d1 = Nothing
                            End If
                        End If
                        Me.AddModifiedRecordFieldEntryString(fieldName, Me.GetNullableDateString(d1), Me.GetNullableDateString(d2))


                    ' Guids follow the same rule as dates: equal old and new keys leave only the
                    ' new key, which is then resolved to a description.
                    Case (GetType(Guid?)), (GetType(Guid))
                        Dim d1 As Guid? = Nothing
                        If Not IsDBNull(OriginalValue) Then
                            d1 = CType(OriginalValue, Guid?)
                        End If
                        Dim d2 As Guid? = Nothing
                        If Not IsDBNull(NewValue) Then
                            d2 = CType(NewValue, Guid?)
                        End If
                        If d1.HasValue And d2.HasValue Then
                            If d1.Value = d2.Value Then
                                d1 = Nothing
                            End If
                        End If
                        ' The Guid helper resolves each key through the audited entity and stores
                        ' both keys on the row.
                        Me.AddModifiedRecordFieldEntryGuid(ctx, Entity, fieldName, "", d1, d2)
                End Select
            End If
        End Sub

        ''' <summary>
        ''' FieldValue must not be Nothing, because GetType is called on it directly. A DBNull value
        ''' matches no case, so no row is recorded.
        ''' </summary>
        Public Sub AddInsertedRecordFieldEntry(ctx As Entities, Entity As IObjectWithChangeTracker, fieldName As String, FieldValue As Object)
            Dim T As Type = FieldValue.GetType

            Select Case T
                Case (GetType(String)), (GetType(Byte)), (GetType(Short)), (GetType(Integer)), (GetType(Long)), (GetType(Single)), (GetType(Double)), (GetType(Decimal))
                    Me.AddInsertedRecordFieldEntryString(fieldName, FieldValue.ToString)
                Case (GetType(Boolean))
                    Me.AddInsertedRecordFieldEntryString(fieldName, Me.GetBoolString(CBool(FieldValue)))
                ' Nullable dates go through the helper that turns a missing value into "", while
                ' plain dates are formatted directly.
                Case (GetType(DateTime?))
                    Me.AddInsertedRecordFieldEntryString(fieldName, Me.GetNullableDateString(CType(FieldValue, DateTime?)))
                Case (GetType(DateTime))
                    Me.AddInsertedRecordFieldEntryString(fieldName, Me.GetDateString(CType(FieldValue, DateTime)))

                ' Both Guid forms end in the same helper, with a plain Guid widened to Guid?.
                Case (GetType(Guid?))
                    Me.AddInsertedRecordFieldEntryGuid(ctx, Entity, fieldName, CType(FieldValue, Guid?))
                Case (GetType(Guid))
                    Me.AddInsertedRecordFieldEntryGuid(ctx, Entity, fieldName, CType(FieldValue, Guid))
            End Select
        End Sub

        ''' <summary>
        ''' Builds one change row: Narrative1 holds the field name, Narrative2 the old text and
        ''' Narrative3 the new text. The row is appended and returned so callers can add key
        ''' columns.
        ''' </summary>
        Private Function AddModifiedRecordFieldEntryString(FieldName As String, OriginalValue As String, NewValue As String) As tblAuditEntryDetail
            If Me.tblAuditEntryDetails Is Nothing Then
                Me.tblAuditEntryDetails = New TrackableCollection(Of tblAuditEntryDetail)
            End If

            Dim Detail As New tblAuditEntryDetail
            With Detail
                ' The foreign key is set directly here, in addition to the back-reference the
                ' collection fixup sets when the row is added.
                .AuditEntryID = Me.AuditEntryID
                .Narrative1 = FieldName
                .Narrative2 = OriginalValue
                .Narrative3 = NewValue
                ' Position is the current maximum plus one, not the count plus one, so existing
                ' gaps carry forward. For example, positions 1, 2 and 5 give the next row 6, and
                ' an empty collection starts at 1.
                If Me.tblAuditEntryDetails.Count = 0 Then
                    .Position = 1
                Else
                    .Position = Me.tblAuditEntryDetails.Max(Function(O As tblAuditEntryDetail) O.Position) + CByte(1)
                End If
            End With
            Me.tblAuditEntryDetails.Add(Detail)
            Return Detail
        End Function

        ''' <summary>
        ''' Each present key is turned into a description by asking the audited entity which type
        ''' the field refers to and looking the record up in ctx. An absent key or a lookup that
        ''' returns Nothing leaves "".
        ''' </summary>
        Public Sub AddModifiedRecordFieldEntryGuid(ctx As Entities, Entity As IObjectWithChangeTracker, FieldName As String, FieldValue As String, OriginalValueID As Guid?, NewValueID As Guid?)
            Dim OriginalValue As String = ""
            If OriginalValueID.HasValue Then
                Dim T As Type = Entity.GetParentEntityType(FieldName)
                OriginalValue = DatabaseMetaData.GetRecordDsc(ctx, T, OriginalValueID.Value)
                If OriginalValue Is Nothing Then
                    OriginalValue = ""
                End If
            End If
            Dim NewValue As String = ""
            If NewValueID.HasValue Then
                Dim T As Type = Entity.GetParentEntityType(FieldName)
                NewValue = DatabaseMetaData.GetRecordDsc(ctx, T, NewValueID.Value)
                If NewValue Is Nothing Then
                    NewValue = ""
                End If
            End If
            ' The row is already in the collection when its key columns are set, so the keys stay
            ' on it even when both descriptions are empty.
            Dim Detail As tblAuditEntryDetail = Me.AddModifiedRecordFieldEntryString(FieldName, OriginalValue, NewValue)
            Detail.Narrative2ID = OriginalValueID
            Detail.Narrative3ID = NewValueID

        End Sub

        ''' <summary>
        ''' Builds an insert row that uses only Narrative1 and Narrative2 and leaves Narrative3
        ''' unset. Positions are numbered the same way as for change rows.
        ''' </summary>
        Private Function AddInsertedRecordFieldEntryString(FieldName As String, FieldValue As String) As tblAuditEntryDetail
            If Me.tblAuditEntryDetails Is Nothing Then
                Me.tblAuditEntryDetails = New TrackableCollection(Of tblAuditEntryDetail)
            End If

            Dim Detail As New tblAuditEntryDetail
            With Detail
                .AuditEntryID = Me.AuditEntryID
                .Narrative1 = FieldName
                .Narrative2 = FieldValue
                If FieldValue Is DBNull.Value Then
                    Throw New Exception("Narrative 2 is null")
                End If
                If Me.tblAuditEntryDetails.Count = 0 Then
                    .Position = 1
                Else
                    .Position = Me.tblAuditEntryDetails.Max(Function(O As tblAuditEntryDetail) O.Position) + CByte(1)
                End If
            End With
            Me.tblAuditEntryDetails.Add(Detail)
            Return Detail
        End Function

        ''' <summary>
        ''' A description is looked up only when the entity reports a parent type for the field.
        ''' Otherwise the text stays "", but the key is still stored in Narrative2ID.
        ''' </summary>
        Public Sub AddInsertedRecordFieldEntryGuid(ctx As Entities, Entity As IObjectWithChangeTracker, FieldName As String, FieldValueID As Guid?)
            Dim FieldValue As String = ""
            If FieldValueID.HasValue Then
                Dim T As Type = Entity.GetParentEntityType(FieldName)
                If Not T Is Nothing Then
                    FieldValue = DatabaseMetaData.GetRecordDsc(ctx, T, FieldValueID.Value)
                End If
                If FieldValue Is Nothing Then
                    FieldValue = ""
                End If
            End If
            Dim Detail As tblAuditEntryDetail = Me.AddInsertedRecordFieldEntryString(FieldName, FieldValue)
            Detail.Narrative2ID = FieldValueID
        End Sub

        ''' <summary>
        ''' Takes text the caller has already formatted. Unlike the private builders, it does not
        ''' set AuditEntryID, so the row is linked only through the fixup that runs when it joins
        ''' the collection.
        ''' </summary>
        Public Function AddAuditEntryDetailForUpdate(fieldName As String, OldValue As String, NewValue As String) As tblAuditEntryDetail
            Dim Detail As New tblAuditEntryDetail
            With Detail
                .Narrative1 = fieldName
                .Narrative2 = OldValue
                .Narrative3 = NewValue
                ' The collection getter never returns Nothing, so this count check is the only
                ' case split needed here.
                If Me.tblAuditEntryDetails.Count = 0 Then
                    .Position = 1
                Else
                    .Position = Me.tblAuditEntryDetails.Max(Function(O As tblAuditEntryDetail) O.Position) + 1
                End If
            End With
            Me.tblAuditEntryDetails.Add(Detail)
            Return Detail
        End Function

        ''' <summary>
        ''' Adds a change row through AddAuditEntryDetailForUpdate, then attaches the old and new
        ''' keys to the returned row.
        ''' </summary>
        Public Sub AddAuditEntryDetailForUpdateWithIDs(fieldName As String, OldValue As String, OldValueID As Guid?, NewValue As String, NewValueID As Guid?)
            Dim DTL As tblAuditEntryDetail = Me.AddAuditEntryDetailForUpdate(fieldName, OldValue, NewValue)
            DTL.Narrative2ID = OldValueID
            DTL.Narrative3ID = NewValueID
        End Sub

        ''' <summary>
        ''' The insert counterpart of AddAuditEntryDetailForUpdate: it records only a field name and
        ''' a new value, and numbers rows the same way.
        ''' </summary>
        Public Function AddAuditEntryDetailForInsert(fieldName As String, NewValue As String) As tblAuditEntryDetail
            Dim Detail As New tblAuditEntryDetail
            With Detail
                .Narrative1 = fieldName
                .Narrative2 = NewValue
                If Me.tblAuditEntryDetails.Count = 0 Then
                    .Position = 1
                Else
                    .Position = Me.tblAuditEntryDetails.Max(Function(O As tblAuditEntryDetail) O.Position) + 1
                End If
            End With
            Me.tblAuditEntryDetails.Add(Detail)
            Return Detail
        End Function

        ''' <summary>
        ''' Adds an insert row and stores the key of the new value beside its text.
        ''' </summary>
        Public Sub AddAuditEntryDetailForInsertWithID(fieldName As String, NewValue As String, NewValueId As Guid?)
            Dim DTL As tblAuditEntryDetail = Me.AddAuditEntryDetailForInsert(fieldName, NewValue)
            DTL.Narrative2ID = NewValueId
        End Sub

        ''' <summary>
        ''' Reads the backing field directly, so it gives the same key as AuditEntryID.
        ''' </summary>
        Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
            Return _auditEntryID
        End Function

        ''' <summary>
        ''' Returns the same fixed label for every instance instead of any value held by this entry.
        ''' </summary>
        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return "Audit Entry"
        End Function

        ''' <summary>
        ''' Names the scalar columns other than the key AuditEntryID and the details collection, in
        ''' the same order as their property declarations below.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            Dim L As New List(Of String)
            L.Add("ParentAuditEntry")
            L.Add("EntryDate")
            L.Add("SourceType")
            L.Add("InternalOnly")
            L.Add("UserID")
            L.Add("EntryType")
            L.Add("FunctionKey")
            L.Add("EntryDsc")
            L.Add("RecordKey")
            L.Add("RecordDsc")
            L.Add("RecordID")
            Return L
        End Function

        ''' <summary>
        ''' Returns Nothing for every name, so no field of an audit entry is reported as pointing to
        ''' another entity. ForeignKeyPropertyName must not be Nothing, because ToLower is called on
        ''' it.
        ''' </summary>
        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
            Dim FKP As String = ForeignKeyPropertyName.ToLower
            Return Nothing
        End Function

        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return ""
        End Function

        ''' <summary>
        ''' The type must match exactly, so only tblAuditEntryDetail instances are accepted. Adding
        ''' one fires FixuptblAuditEntryDetails, which links the row and records the addition.
        ''' </summary>
        Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
            Dim T As Type = Entity.GetType
            Select Case T
                Case Is = GetType(tblAuditEntryDetail)
                    Me.tblAuditEntryDetails.Add(CType(Entity, tblAuditEntryDetail))
                    Return True
                Case Else
                    Return False
            End Select
        End Function

        ''' <summary>
        ''' Returns True for any detail row, even one that was not in the collection, because the
        ''' result of Remove is not checked.
        ''' </summary>
        Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
            Dim T As Type = Entity.GetType
            Select Case T
                Case Is = GetType(tblAuditEntryDetail)
                    Me.tblAuditEntryDetails.Remove(CType(Entity, tblAuditEntryDetail))
                    Return True
                Case Else
                    Return False
            End Select
        End Function

        ''' <summary>
        ''' Copies the entity by writing it to memory with DataContractSerializer and reading it
        ''' back. Because the details and ChangeTracker are data members and IsReference is set, the
        ''' detail rows and tracker state come along. The copy leaves deserialization with tracking
        ''' switched on.
        ''' </summary>
        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            Dim js As New System.Runtime.Serialization.DataContractSerializer(GetType(tblAuditEntry))
            Using ms As New System.IO.MemoryStream
                js.WriteObject(ms, Me)
                ms.Position = 0
                Return CType(js.ReadObject(ms), tblAuditEntry)
            End Using
        End Function

        <DataMember()>
        Public Property AuditEntryID As Guid
            Get
                Return _auditEntryID
            End Get
            Set(value As Guid)
                ' Key changes are refused with an exception while tracking is on, unless the
                ' entity is in the Added state. Setting the same value does nothing and raises no
                ' event.
                If Not Object.Equals(_auditEntryID, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        If ChangeTracker.State <> ObjectState.Added Then
                            Throw New InvalidOperationException("The property 'AuditEntryID' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                        End If
                    End If
                    _auditEntryID = value
                    OnPropertyChanged("AuditEntryID")
                End If
            End Set
        End Property
        Private _auditEntryID As Guid

        <DataMember()>
        Public Property ParentAuditEntry As Nullable(Of Guid)
            Get
                Return _parentAuditEntry
            End Get
            Set(value As Nullable(Of Guid))
                ' Every scalar setter here follows one pattern: it skips equal values, records the
                ' old value with the tracker before overwriting it, and then calls
                ' OnPropertyChanged, which may mark the entity Modified.
                If Not Object.Equals(_parentAuditEntry, value) Then
                    ChangeTracker.RecordOriginalValue("ParentAuditEntry", _parentAuditEntry)
                    _parentAuditEntry = value
                    OnPropertyChanged("ParentAuditEntry")
                End If
            End Set
        End Property
        Private _parentAuditEntry As Nullable(Of Guid)

        <DataMember()>
        Public Property EntryDate As Date
            Get
                Return _entryDate
            End Get
            Set(value As Date)
                ' Object.Equals compares the boxed values, so assigning the same date and time
                ' again records nothing.
                If Not Object.Equals(_entryDate, value) Then
                    ChangeTracker.RecordOriginalValue("EntryDate", _entryDate)
                    _entryDate = value
                    OnPropertyChanged("EntryDate")
                End If
            End Set
        End Property
        Private _entryDate As Date

        <DataMember()>
        Public Property SourceType As String
            Get
                Return _sourceType
            End Get
            Set(value As String)
                ' String comparison is by value, but Nothing and "" count as different, so
                ' replacing one with the other is a recorded change.
                If Not Object.Equals(_sourceType, value) Then
                    ChangeTracker.RecordOriginalValue("SourceType", _sourceType)
                    _sourceType = value
                    OnPropertyChanged("SourceType")
                End If
            End Set
        End Property
        Private _sourceType As String

        <DataMember()>
        Public Property InternalOnly As Boolean
            Get
                Return _internalOnly
            End Get
            Set(value As Boolean)
                ' Comparing boxed Booleans means only a real flip from one value to the other is
                ' recorded.
                If Not Object.Equals(_internalOnly, value) Then
                    ChangeTracker.RecordOriginalValue("InternalOnly", _internalOnly)
                    _internalOnly = value
                    OnPropertyChanged("InternalOnly")
                End If
            End Set
        End Property
        Private _internalOnly As Boolean

        <DataMember()>
        Public Property UserID As Nullable(Of Guid)
            Get
                Return _userID
            End Get
            Set(value As Nullable(Of Guid))
                ' Nullable Guids compare equal when both are empty or both hold the same key, and
                ' Nothing to a key is a change.
                If Not Object.Equals(_userID, value) Then
                    ChangeTracker.RecordOriginalValue("UserID", _userID)
                    _userID = value
                    OnPropertyChanged("UserID")
                End If
            End Set
        End Property
        Private _userID As Nullable(Of Guid)

        <DataMember()>
        Public Property EntryType As String
            Get
                Return _entryType
            End Get
            Set(value As String)
                If Not Object.Equals(_entryType, value) Then
                    ChangeTracker.RecordOriginalValue("EntryType", _entryType)
                    _entryType = value
                    OnPropertyChanged("EntryType")
                End If
            End Set
        End Property
        Private _entryType As String

        <DataMember()>
        Public Property FunctionKey As String
            Get
                Return _functionKey
            End Get
            Set(value As String)
                If Not Object.Equals(_functionKey, value) Then
                    ChangeTracker.RecordOriginalValue("FunctionKey", _functionKey)
                    _functionKey = value
                    OnPropertyChanged("FunctionKey")
                End If
            End Set
        End Property
        Private _functionKey As String

        <DataMember()>
        Public Property EntryDsc As String
            Get
                Return _entryDsc
            End Get
            Set(value As String)
                If Not Object.Equals(_entryDsc, value) Then
                    ChangeTracker.RecordOriginalValue("EntryDsc", _entryDsc)
                    _entryDsc = value
                    OnPropertyChanged("EntryDsc")
                End If
            End Set
        End Property
        Private _entryDsc As String

        <DataMember()>
        Public Property RecordKey As String
            Get
                Return _recordKey
            End Get
            Set(value As String)
                If Not Object.Equals(_recordKey, value) Then
                    ChangeTracker.RecordOriginalValue("RecordKey", _recordKey)
                    _recordKey = value
                    OnPropertyChanged("RecordKey")
                End If
            End Set
        End Property
        Private _recordKey As String

        <DataMember()>
        Public Property RecordDsc As String
            Get
                Return _recordDsc
            End Get
            Set(value As String)
                If Not Object.Equals(_recordDsc, value) Then
                    ChangeTracker.RecordOriginalValue("RecordDsc", _recordDsc)
                    _recordDsc = value
                    OnPropertyChanged("RecordDsc")
                End If
            End Set
        End Property
        Private _recordDsc As String

        <DataMember()>
        Public Property RecordID As Nullable(Of Guid)
            Get
                Return _recordID
            End Get
            Set(value As Nullable(Of Guid))
                ' RecordID is recorded like the other scalars, and it is also named in
                ' GetDataboundProperties.
                If Not Object.Equals(_recordID, value) Then
                    ChangeTracker.RecordOriginalValue("RecordID", _recordID)
                    _recordID = value
                    OnPropertyChanged("RecordID")
                End If
            End Set
        End Property
        Private _recordID As Nullable(Of Guid)

        <DataMember()>
        Public Property tblAuditEntryDetails As TrackableCollection(Of tblAuditEntryDetail)
            Get
                ' The getter creates the collection on first use and hooks the fixup handler then,
                ' so callers never receive Nothing.
                If Me._tblAuditEntryDetails Is Nothing Then
                    Me._tblAuditEntryDetails = New TrackableCollection(Of tblAuditEntryDetail)
                    AddHandler Me._tblAuditEntryDetails.CollectionChanged, AddressOf FixuptblAuditEntryDetails

                End If
                Return Me._tblAuditEntryDetails
            End Get
            Set
                ' Replacing the collection is allowed only while tracking is off. The old
                ' collection's handler is removed first, so fixup events come only from the
                ' current collection.
                If Not Object.ReferenceEquals(Me._tblAuditEntryDetails, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If Me._tblAuditEntryDetails IsNot Nothing Then
                        RemoveHandler Me._tblAuditEntryDetails.CollectionChanged, AddressOf FixuptblAuditEntryDetails

                    End If
                    Me._tblAuditEntryDetails = value
                    If Me._tblAuditEntryDetails IsNot Nothing Then
                        AddHandler Me._tblAuditEntryDetails.CollectionChanged, AddressOf FixuptblAuditEntryDetails

                    End If
                    ' A navigation change raises PropertyChanged without touching the tracker
                    ' state.
                    OnNavigationPropertyChanged("tblAuditEntryDetails")
                End If
            End Set
        End Property
        Private _tblAuditEntryDetails As TrackableCollection(Of tblAuditEntryDetail)

        ''' <summary>
        ''' An entity in the Added or Deleted state keeps that state, and any other state becomes
        ''' Modified. For example, Unchanged becomes Modified, while Added stays Added.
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

        ''' <summary>
        ''' The event is private, so listeners reach it only through the INotifyPropertyChanged
        ''' interface.
        ''' </summary>
        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' NonSerialized affects only field-based serialization. DataContract serialization still
        ''' carries the tracker through the ChangeTracker property.
        ''' </summary>
        <NonSerialized()>
        Private _changeTracker As ObjectChangeTracker

        <DataMember()>
        Public Property ChangeTracker As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get
                ' The tracker is created lazily and subscribed at once, so state changes are
                ' watched from the first access on.
                If _changeTracker Is Nothing Then
                    _changeTracker = New ObjectChangeTracker()
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                Return _changeTracker
            End Get
            Set
                ' The old tracker is unhooked before replacement, so its later state changes
                ' cannot clear this entity's details.
                If _changeTracker IsNot Nothing Then
                    RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                _changeTracker = value
                If _changeTracker IsNot Nothing Then
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
            End Set
        End Property

        ''' <summary>
        ''' Moving to Deleted empties the details collection. The removals pass through the fixup
        ''' handler, which unlinks the rows and records them while tracking is on.
        ''' </summary>
        Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
            If (e.NewState = ObjectState.Deleted) Then
                ClearNavigationProperties()
            End If
        End Sub

        ''' <summary>
        ''' While this flag is set, FixuptblAuditEntryDetails returns early, so rows filled in by
        ''' the serializer are not recorded as new additions.
        ''' </summary>
        Private _isDeserializing As Boolean
        Protected Property IsDeserializing As Boolean
            Get
                Return _isDeserializing
            End Get
            Private Set
                _isDeserializing = Value
            End Set
        End Property

        <OnDeserializing()>
        Public Sub OnDeserializingMethod(context As StreamingContext)
            IsDeserializing = True
        End Sub

        <OnDeserialized()>
        Public Sub OnDeserializedMethod(context As StreamingContext)
            IsDeserializing = False
            ' Every instance that comes out of deserialization, Clone copies included, starts with
            ' tracking switched on.
            ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        ''' <summary>
        ''' Called when the entity is about to be deleted, and clears every detail row through the
        ''' tracked collection.
        ''' </summary>
        Protected Overridable Sub ClearNavigationProperties()
            Me.tblAuditEntryDetails.Clear()
        End Sub

        ''' <summary>
        ''' Keeps both sides of the parent and detail relation in step. Added rows get this entry as
        ''' their parent and start tracking, and the addition is recorded. Removed rows lose the
        ''' back-reference only if it still points here, so a row already moved to another entry
        ''' keeps its new parent.
        ''' </summary>
        Private Sub FixuptblAuditEntryDetails(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
            If IsDeserializing Then
                Return
            End If
            If e.NewItems IsNot Nothing Then
                For Each item As tblAuditEntryDetail In e.NewItems
                    item.tblAuditEntry = Me
                    If ChangeTracker.ChangeTrackingEnabled Then
                        If (Not item.ChangeTracker.ChangeTrackingEnabled) Then
                            item.StartTracking()
                        End If
                        ChangeTracker.RecordAdditionToCollectionProperties("tblAuditEntryDetails", item)
                    End If

                Next
            End If
            If e.OldItems IsNot Nothing Then
                For Each item As tblAuditEntryDetail In e.OldItems
                    If (ReferenceEquals(item.tblAuditEntry, Me)) Then
                        item.tblAuditEntry = Nothing
                    End If
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblAuditEntryDetails", item)
                    End If

                Next
            End If

        End Sub
    End Class


End Namespace
