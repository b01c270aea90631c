' Represents one line of an invoice as a serializable entity that tracks its own changes. Scalar
' properties hold the line's amounts, VAT and foreign-key Guids, and navigation properties hold
' the related invoice, VAT code, ledger code, funding, department, pupil, activity rate and school
' objects. Each tracked scalar setter records the old value in the ObjectChangeTracker and marks
' the entity Modified. Each navigation setter runs a Fixup routine that moves this line between
' the related objects' tblDLInvoiceLines collections and copies the related object's key into the
' matching foreign-key property; setting a foreign key directly works the other way, dropping a
' related object whose key no longer matches. An IsDeserializing flag, set by the serializer
' callbacks, suspends that two-way syncing while DataContractSerializer fills the members, and
' moving the tracker into the Deleted state detaches every navigation property.
Imports System.Runtime.Serialization
Imports System.ComponentModel

Namespace Models
    ''' <summary>
    ''' IsReference:=True lets DataContractSerializer write shared and circular references once
    ''' each, such as a parent whose line collection points back to this line. The KnownType list
    ''' names every related entity type so the navigation properties can be written and read,
    ''' including by Clone.
    ''' </summary>
    <Serializable()>
    <DataContract(IsReference:=True)>
    <KnownType(GetType(tblActivityRate))>
    <KnownType(GetType(tblDepartment))>
    <KnownType(GetType(tblDLInvoice))>
    <KnownType(GetType(tblFunding))>
    <KnownType(GetType(tblLedgerCode))>
    <KnownType(GetType(tblPupil))>
    <KnownType(GetType(tblSchool))>
    <KnownType(GetType(tblVATCode))>
    Public Class tblDLInvoiceLine
        Implements IObjectWithChangeTracker, INotifyPropertyChanged

        ''' <summary>
        ''' Only TransLineID actually changes value here; every other assignment equals the field's
        ''' default, so its setter sees no change, records nothing and raises no event. LedgerCodeID
        ''' and Funding are Guid, so Nothing stores Guid.Empty. PupilID, ActivityRate and SchoolID
        ''' are not assigned and start as Nothing. Reading ChangeTracker inside the setters creates
        ''' the tracker on first use.
        ''' </summary>
        Public Sub New()
            TransLineID = Guid.NewGuid()
            GoodsValue = 0D
            SourceType = 0
            SourceID = Guid.Empty
            VATCode = Guid.Empty
            VATRate = 0.0F
            VATValue = 0D
            LedgerCodeID = Nothing
            Funding = Nothing
        End Sub

        ''' <summary>
        ''' Plain auto-property: it is serialized, but setting it records no original value, raises
        ''' no PropertyChanged and leaves the tracker state alone.
        ''' </summary>
        <DataMember>
        Public Property PaidValue As Decimal
        ''' <summary>
        ''' Computed on each read and not a DataMember, so it is never serialized; for example,
        ''' GoodsValue 100.00 and VATValue 20.00 give 120.00. No PropertyChanged is raised for it
        ''' when either part changes.
        ''' </summary>
        Public ReadOnly Property LineValue As Decimal
            Get
                Return GoodsValue + VATValue
            End Get
        End Property

#Region "IObjectWithChangeTracker"
        ''' <summary>
        ''' Returns the TransLineID backing field, the key property whose setter refuses changes
        ''' while the entity is tracked and not Added.
        ''' </summary>
        Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
            Return _transLineID
        End Function

        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return "DL Invoice Line"
        End Function

        ''' <summary>
        ''' Builds a new list on each call naming fifteen scalar properties. TransLineID, PaidValue,
        ''' LineValue and the navigation properties are left out. The foreign-key names among them
        ''' are the ones GetParentEntityType resolves.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            Dim DataboundProperties As New List(Of String)

            DataboundProperties.Add("TransID")
            DataboundProperties.Add("TransLineNo")
            DataboundProperties.Add("GoodsValue")
            DataboundProperties.Add("SourceType")
            DataboundProperties.Add("SourceID")
            DataboundProperties.Add("VATCode")
            DataboundProperties.Add("VATRate")
            DataboundProperties.Add("VATValue")
            DataboundProperties.Add("Narrative")
            DataboundProperties.Add("LedgerCodeID")
            DataboundProperties.Add("Funding")
            DataboundProperties.Add("Department")
            DataboundProperties.Add("PupilID")
            DataboundProperties.Add("ActivityRate")
            DataboundProperties.Add("SchoolID")

            Return DataboundProperties
        End Function

        ''' <summary>
        ''' Maps a foreign-key property name to the entity type it refers to, compared through
        ''' ToLower, so "TransID" and "transid" both give tblDLInvoice. Names of non-key properties
        ''' such as GoodsValue fall through to Nothing, and a Nothing argument throws
        ''' NullReferenceException at ToLower.
        ''' </summary>
        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
            Select Case ForeignKeyPropertyName.ToLower
                Case "activityrate"
                    Return GetType(tblActivityRate)
                Case "department"
                    Return GetType(tblDepartment)
                Case "transid"
                    Return GetType(tblDLInvoice)
                Case "funding"
                    Return GetType(tblFunding)
                Case "ledgercodeid"
                    Return GetType(tblLedgerCode)
                Case "pupilid"
                    Return GetType(tblPupil)
                Case "schoolid"
                    Return GetType(tblSchool)
                Case "vatcode"
                    Return GetType(tblVATCode)
            End Select

            Return Nothing
        End Function

        ''' <summary>
        ''' Matches the name of the collection property, tblDLInvoiceLines, that each related entity
        ''' exposes and that the fixup routines add to and remove from.
        ''' </summary>
        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return "tblDLInvoiceLines"
        End Function

        Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
            Dim EntityType As Type = Entity.GetType

            Return False
        End Function

        Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
            Dim EntityType As Type = Entity.GetType

            Return False
        End Function

        ''' <summary>
        ''' Makes a deep copy by writing this entity to a memory stream with DataContractSerializer
        ''' and reading it back. The navigation properties and ChangeTracker are DataMembers, so the
        ''' related entities reachable from this line are copied too, with shared references kept
        ''' single by IsReference. OnDeserializedMethod then enables tracking on the copied line.
        ''' </summary>
        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            Dim RSerialise As New System.Runtime.Serialization.DataContractSerializer(GetType(tblDLInvoiceLine))

            Using SParted As New System.IO.MemoryStream
                RSerialise.WriteObject(SParted, Me)

                ' After WriteObject the position is at the end of the stream; without rewinding,
                ' ReadObject would find no data to read.
                SParted.Position = 0

                Return DirectCast(RSerialise.ReadObject(SParted), tblDLInvoiceLine)
            End Using
        End Function

#End Region

#Region "Primitive Properties"

        ''' <summary>
        ''' Foreign key to the parent invoice. When it changes outside deserialization and the
        ''' attached tblDLInvoice has a different TransID, that navigation property is cleared
        ''' first; this runs FixuptblDLInvoice, which takes the line out of the old invoice's
        ''' collection. When the attached invoice already has the new key, as when the fixup itself
        ''' copies the key here, nothing is cleared, so the two setters do not keep calling each
        ''' other.
        ''' </summary>
        <DataMember()>
        Public Property TransID() As Guid
            Get
                Return _transID
            End Get
            Set(value As Guid)
                ' Object.Equals boxes both values and compares them by value, so assigning the
                ' current Guid again is a no-op that records nothing and raises no event.
                If Not Object.Equals(_transID, value) Then
                    ChangeTracker.RecordOriginalValue("TransID", _transID)
                    ' While the serializer is still filling members, the key and its navigation
                    ' object may not match yet, so the check is skipped to avoid dropping a
                    ' related object that will turn out valid.
                    If Not IsDeserializing Then
                        If (tblDLInvoice IsNot Nothing) AndAlso Not Object.Equals(tblDLInvoice.TransID, value) Then
                            tblDLInvoice = Nothing
                        End If
                    End If
                    _transID = value
                    OnPropertyChanged("TransID")
                End If
            End Set
        End Property
        Private _transID As Guid
        <DataMember()>
        Public Property TransLineNo() As Short
            Get
                Return _transLineNo
            End Get
            Set(value As Short)
                If Not Object.Equals(_transLineNo, value) Then
                    ChangeTracker.RecordOriginalValue("TransLineNo", _transLineNo)
                    _transLineNo = value
                    OnPropertyChanged("TransLineNo")
                End If
            End Set
        End Property
        Private _transLineNo As Short
        <DataMember()>
        Public Property GoodsValue() As Decimal
            Get
                Return _goodsValue
            End Get
            Set(value As Decimal)
                If Not Object.Equals(_goodsValue, value) Then
                    ChangeTracker.RecordOriginalValue("GoodsValue", _goodsValue)
                    _goodsValue = value
                    OnPropertyChanged("GoodsValue")
                End If
            End Set
        End Property
        Private _goodsValue As Decimal
        ''' <summary>
        ''' Byte, so only 0 to 255 can be stored.
        ''' </summary>
        <DataMember()>
        Public Property SourceType() As Byte
            Get
                Return _sourceType
            End Get
            Set(value As Byte)
                If Not Object.Equals(_sourceType, value) Then
                    ChangeTracker.RecordOriginalValue("SourceType", _sourceType)
                    _sourceType = value
                    OnPropertyChanged("SourceType")
                End If
            End Set
        End Property
        Private _sourceType As Byte
        <DataMember()>
        Public Property SourceID() As Guid
            Get
                Return _sourceID
            End Get
            Set(value As Guid)
                If Not Object.Equals(_sourceID, value) Then
                    ChangeTracker.RecordOriginalValue("SourceID", _sourceID)
                    _sourceID = value
                    OnPropertyChanged("SourceID")
                End If
            End Set
        End Property
        Private _sourceID As Guid
        ''' <summary>
        ''' Follows the same rule as TransID, compared against tblVATCode.VATCode.
        ''' </summary>
        <DataMember()>
        Public Property VATCode() As Guid
            Get
                Return _vATCode
            End Get
            Set(value As Guid)
                If Not Object.Equals(_vATCode, value) Then
                    ChangeTracker.RecordOriginalValue("VATCode", _vATCode)
                    If Not IsDeserializing Then
                        If (tblVATCode IsNot Nothing) AndAlso Not Object.Equals(tblVATCode.VATCode, value) Then
                            tblVATCode = Nothing
                        End If
                    End If
                    _vATCode = value
                    OnPropertyChanged("VATCode")
                End If
            End Set
        End Property
        Private _vATCode As Guid
        ''' <summary>
        ''' Stored separately from VATValue and GoodsValue; nothing in this class derives one from
        ''' the others, so callers must keep the rate and amounts consistent.
        ''' </summary>
        <DataMember()>
        Public Property VATRate() As Single
            Get
                Return _vATRate
            End Get
            Set(value As Single)
                If Not Object.Equals(_vATRate, value) Then
                    ChangeTracker.RecordOriginalValue("VATRate", _vATRate)
                    _vATRate = value
                    OnPropertyChanged("VATRate")
                End If
            End Set
        End Property
        Private _vATRate As Single
        <DataMember()>
        Public Property VATValue() As Decimal
            Get
                Return _vATValue
            End Get
            Set(value As Decimal)
                If Not Object.Equals(_vATValue, value) Then
                    ChangeTracker.RecordOriginalValue("VATValue", _vATValue)
                    _vATValue = value
                    OnPropertyChanged("VATValue")
                End If
            End Set
        End Property
        Private _vATValue As Decimal
        ''' <summary>
        ''' Object.Equals compares strings by value, and assigning Nothing over Nothing counts as
        ''' unchanged.
        ''' </summary>
        <DataMember()>
        Public Property Narrative() As String
            Get
                Return _narrative
            End Get
            Set(value As String)
                If Not Object.Equals(_narrative, value) Then
                    ChangeTracker.RecordOriginalValue("Narrative", _narrative)
                    _narrative = value
                    OnPropertyChanged("Narrative")
                End If
            End Set
        End Property
        Private _narrative As String
        ''' <summary>
        ''' Unlike the other setters, it records no original value. It refuses a change while
        ''' tracking is enabled unless the state is Added, so a new entity can still receive its key
        ''' but a tracked existing one cannot.
        ''' </summary>
        <DataMember()>
        Public Property TransLineID() As Guid
            Get
                Return _transLineID
            End Get
            Set(value As Guid)
                If Not Object.Equals(_transLineID, value) Then
                    If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                        Throw New InvalidOperationException("The property 'TransLineID' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    _transLineID = value
                    OnPropertyChanged("TransLineID")
                End If
            End Set
        End Property
        Private _transLineID As Guid
        ''' <summary>
        ''' Follows the same rule as TransID, compared against tblLedgerCode.LedgerCodeId.
        ''' </summary>
        <DataMember()>
        Public Property LedgerCodeID() As Guid
            Get
                Return _ledgerCodeID
            End Get
            Set(value As Guid)
                If Not Object.Equals(_ledgerCodeID, value) Then
                    ChangeTracker.RecordOriginalValue("LedgerCodeID", _ledgerCodeID)
                    If Not IsDeserializing Then
                        If (tblLedgerCode IsNot Nothing) AndAlso Not Object.Equals(tblLedgerCode.LedgerCodeId, value) Then
                            tblLedgerCode = Nothing
                        End If
                    End If
                    _ledgerCodeID = value
                    OnPropertyChanged("LedgerCodeID")
                End If
            End Set
        End Property
        Private _ledgerCodeID As Guid
        ''' <summary>
        ''' A non-nullable Guid, so clearing tblFunding leaves this value unchanged; only assigning
        ''' a funding object or setting this property directly changes it.
        ''' </summary>
        <DataMember()>
        Public Property Funding() As Guid
            Get
                Return _funding
            End Get
            Set(value As Guid)
                If Not Object.Equals(_funding, value) Then
                    ChangeTracker.RecordOriginalValue("Funding", _funding)
                    If Not IsDeserializing Then
                        If (tblFunding IsNot Nothing) AndAlso Not Object.Equals(tblFunding.Funding, value) Then
                            tblFunding = Nothing
                        End If
                    End If
                    _funding = value
                    OnPropertyChanged("Funding")
                End If
            End Set
        End Property
        Private _funding As Guid
        ''' <summary>
        ''' A non-nullable Guid; clearing tblDepartment leaves the last department key in place.
        ''' </summary>
        <DataMember()>
        Public Property Department() As Guid
            Get
                Return _department
            End Get
            Set(value As Guid)
                If Not Object.Equals(_department, value) Then
                    ChangeTracker.RecordOriginalValue("Department", _department)
                    If Not IsDeserializing Then
                        If (tblDepartment IsNot Nothing) AndAlso Not Object.Equals(tblDepartment.Department, value) Then
                            tblDepartment = Nothing
                        End If
                    End If
                    _department = value
                    OnPropertyChanged("Department")
                End If
            End Set
        End Property
        Private _department As Guid
        ''' <summary>
        ''' Nullable, so a line can have no pupil. Object.Equals treats two empty values as equal,
        ''' and clearing tblPupil sets this back to Nothing through FixuptblPupil.
        ''' </summary>
        <DataMember()>
        Public Property PupilID() As Nullable(Of Guid)
            Get
                Return _pupilID
            End Get
            Set(value As Nullable(Of Guid))
                If Not Object.Equals(_pupilID, value) Then
                    ChangeTracker.RecordOriginalValue("PupilID", _pupilID)
                    If Not IsDeserializing Then
                        If (tblPupil IsNot Nothing) AndAlso Not Object.Equals(tblPupil.PupilID, value) Then
                            tblPupil = Nothing
                        End If
                    End If
                    _pupilID = value
                    OnPropertyChanged("PupilID")
                End If
            End Set
        End Property
        Private _pupilID As Nullable(Of Guid)
        ''' <summary>
        ''' Nullable; clearing tblActivityRate sets it back to Nothing through FixuptblActivityRate.
        ''' </summary>
        <DataMember()>
        Public Property ActivityRate() As Nullable(Of Guid)
            Get
                Return _activityRate
            End Get
            Set(value As Nullable(Of Guid))
                If Not Object.Equals(_activityRate, value) Then
                    ChangeTracker.RecordOriginalValue("ActivityRate", _activityRate)
                    If Not IsDeserializing Then
                        If (tblActivityRate IsNot Nothing) AndAlso Not Object.Equals(tblActivityRate.ActivityRate, value) Then
                            tblActivityRate = Nothing
                        End If
                    End If
                    _activityRate = value
                    OnPropertyChanged("ActivityRate")
                End If
            End Set
        End Property
        Private _activityRate As Nullable(Of Guid)
        ''' <summary>
        ''' Nullable; clearing tblSchool sets it back to Nothing through FixuptblSchool.
        ''' </summary>
        <DataMember()>
        Public Property SchoolID() As Nullable(Of Guid)
            Get
                Return _schoolID
            End Get
            Set(value As Nullable(Of Guid))
                If Not Object.Equals(_schoolID, value) Then
                    ChangeTracker.RecordOriginalValue("SchoolID", _schoolID)
                    If Not IsDeserializing Then
                        If tblSchool IsNot Nothing AndAlso Not Object.Equals(tblSchool.SchoolID, value) Then
                            tblSchool = Nothing
                        End If
                    End If
                    _schoolID = value
                    OnPropertyChanged("SchoolID")
                End If
            End Set
        End Property
        Private _schoolID As Nullable(Of Guid)

#End Region
#Region "Navigation Properties"

        ''' <summary>
        ''' Navigation setters compare by reference, store the new object, then let the fixup sync
        ''' collections and keys. They raise PropertyChanged through OnNavigationPropertyChanged,
        ''' which leaves the tracker state alone, although a key the fixup copies can mark the
        ''' entity Modified.
        ''' </summary>
        <DataMember()>
        Public Property tblActivityRate() As tblActivityRate
            Get
                Return _tblActivityRate
            End Get
            Set(value As tblActivityRate)
                If _tblActivityRate IsNot value Then
                    Dim previousValue As tblActivityRate = _tblActivityRate
                    ' Assigned before the fixup runs, so FixuptblActivityRate reads the new object
                    ' through the property and receives the old one as its argument.
                    _tblActivityRate = value
                    FixuptblActivityRate(previousValue)
                    OnNavigationPropertyChanged("tblActivityRate")
                End If
            End Set
        End Property
        Private _tblActivityRate As tblActivityRate
        <DataMember()>
        Public Property tblDepartment() As tblDepartment
            Get
                Return _tblDepartment
            End Get
            Set(value As tblDepartment)
                If _tblDepartment IsNot value Then
                    Dim previousValue As tblDepartment = _tblDepartment
                    _tblDepartment = value
                    FixuptblDepartment(previousValue)
                    OnNavigationPropertyChanged("tblDepartment")
                End If
            End Set
        End Property
        Private _tblDepartment As tblDepartment
        ''' <summary>
        ''' Setting this to another invoice moves the line: the fixup removes it from the old
        ''' invoice's tblDLInvoiceLines, adds it to the new one and copies the new TransID.
        ''' </summary>
        <DataMember()>
        Public Property tblDLInvoice() As tblDLInvoice
            Get
                Return _tblDLInvoice
            End Get
            Set(value As tblDLInvoice)
                If _tblDLInvoice IsNot value Then
                    Dim previousValue As tblDLInvoice = _tblDLInvoice
                    _tblDLInvoice = value
                    FixuptblDLInvoice(previousValue)
                    OnNavigationPropertyChanged("tblDLInvoice")
                End If
            End Set
        End Property
        Private _tblDLInvoice As tblDLInvoice
        <DataMember()>
        Public Property tblFunding() As tblFunding
            Get
                Return _tblFunding
            End Get
            Set(value As tblFunding)
                If _tblFunding IsNot value Then
                    Dim previousValue As tblFunding = _tblFunding
                    _tblFunding = value
                    FixuptblFunding(previousValue)
                    OnNavigationPropertyChanged("tblFunding")
                End If
            End Set
        End Property
        Private _tblFunding As tblFunding
        <DataMember()>
        Public Property tblLedgerCode() As tblLedgerCode
            Get
                Return _tblLedgerCode
            End Get
            Set(value As tblLedgerCode)
                If _tblLedgerCode IsNot value Then
                    Dim previousValue As tblLedgerCode = _tblLedgerCode
                    _tblLedgerCode = value
                    FixuptblLedgerCode(previousValue)
                    OnNavigationPropertyChanged("tblLedgerCode")
                End If
            End Set
        End Property
        Private _tblLedgerCode As tblLedgerCode
        <DataMember()>
        Public Property tblPupil() As tblPupil
            Get
                Return _tblPupil
            End Get
            Set(value As tblPupil)
                If _tblPupil IsNot value Then
                    Dim previousValue As tblPupil = _tblPupil
                    _tblPupil = value
                    FixuptblPupil(previousValue)
                    OnNavigationPropertyChanged("tblPupil")
                End If
            End Set
        End Property
        Private _tblPupil As tblPupil
        <DataMember()>
        Public Property tblSchool() As tblSchool
            Get
                Return _tblSchool
            End Get
            Set(value As tblSchool)
                If _tblSchool IsNot value Then
                    Dim previousValue As tblSchool = _tblSchool
                    _tblSchool = value
                    FixuptblSchool(previousValue)
                    OnNavigationPropertyChanged("tblSchool")
                End If
            End Set
        End Property
        Private _tblSchool As tblSchool
        <DataMember()>
        Public Property tblVATCode() As tblVATCode
            Get
                Return _tblVATCode
            End Get
            Set(value As tblVATCode)
                If _tblVATCode IsNot value Then
                    Dim previousValue As tblVATCode = _tblVATCode
                    _tblVATCode = value
                    FixuptblVATCode(previousValue)
                    OnNavigationPropertyChanged("tblVATCode")
                End If
            End Set
        End Property
        Private _tblVATCode As tblVATCode

#End Region
#Region "ChangeTracking"

        ''' <summary>
        ''' Any scalar change turns an entity that is neither Added nor Deleted into Modified. Added
        ''' and Deleted are kept, so editing a new or deleted line does not overwrite its state.
        ''' </summary>
        Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
            If ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted Then
                ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' Only raises the event; linking or unlinking a related object does not change the state
        ''' by itself.
        ''' </summary>
        Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' Declared Private, but it implements INotifyPropertyChanged.PropertyChanged, so
        ''' subscribers reach it through the interface.
        ''' </summary>
        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Created on first read, so every setter can use it even on a brand-new entity. The getter
        ''' and setter keep HandleObjectStateChanging attached to the current tracker and detach it
        ''' from a replaced one, so a discarded tracker no longer reaches this entity.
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
        ''' <summary>
        ''' The attribute only matters to formatters that honour Serializable;
        ''' DataContractSerializer reaches the tracker through the DataMember property above
        ''' instead.
        ''' </summary>
        <NonSerialized()>
        Private _changeTracker As ObjectChangeTracker


        ''' <summary>
        ''' When the tracker moves to Deleted, every navigation property is cleared, which takes the
        ''' line out of each related object's collection.
        ''' </summary>
        Private Sub HandleObjectStateChanging(ByVal sender As Object, ByVal e As ObjectStateChangingEventArgs)
            If e.NewState = ObjectState.Deleted Then
                ClearNavigationProperties()
            End If
        End Sub

        ''' <summary>
        ''' True only between the OnDeserializing and OnDeserialized callbacks. The key setters and
        ''' fixups read it to suspend syncing while members arrive in the serializer's order.
        ''' </summary>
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
        Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
            IsDeserializing = True
        End Sub

        <OnDeserialized()>
        Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
            IsDeserializing = False
            ' Tracking is switched on for every deserialized line, including the copies made by
            ' Clone.
            ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        ''' <summary>
        ''' Each assignment runs its fixup, so the line leaves every related collection.
        ''' ActivityRate, PupilID and SchoolID also become Nothing, while the non-nullable keys keep
        ''' their values.
        ''' </summary>
        Protected Overridable Sub ClearNavigationProperties()
            tblActivityRate = Nothing
            tblDepartment = Nothing
            tblDLInvoice = Nothing
            tblFunding = Nothing
            tblLedgerCode = Nothing
            tblPupil = Nothing
            tblSchool = Nothing
            tblVATCode = Nothing
        End Sub

#End Region
#Region "Association Fixup"

        ''' <summary>
        ''' Keeps both ends of the activity-rate link in step after the navigation property changes.
        ''' It removes this line from the old object's tblDLInvoiceLines, adds it once to the new
        ''' one, and copies the new object's key into ActivityRate. When the link is cleared it sets
        ''' ActivityRate to Nothing, unless skipKeys is True. The setter is the only caller and
        ''' passes no skipKeys, so clearing the link always clears the key.
        ''' </summary>
        Private Sub FixuptblActivityRate(previousValue As tblActivityRate, Optional skipKeys As Boolean = False)
            If IsDeserializing Then
                Return
            End If

            ' The Contains checks keep the line at most once in each collection, even if the fixup
            ' runs again for the same pair.
            If previousValue IsNot Nothing AndAlso previousValue.tblDLInvoiceLines.Contains(Me) Then
                previousValue.tblDLInvoiceLines.Remove(Me)
            End If

            If tblActivityRate IsNot Nothing Then
                If Not tblActivityRate.tblDLInvoiceLines.Contains(Me) Then
                    tblActivityRate.tblDLInvoiceLines.Add(Me)
                End If

                ActivityRate = tblActivityRate.ActivityRate
            ElseIf Not skipKeys Then
                ActivityRate = Nothing
            End If

            ' With tracking on, the previous related object is recorded as the original value. If
            ' the new object is already the recorded original, the entry is removed instead.
            ' Example: a line linked to rate A is set to B, which records A; setting it back to A
            ' finds A recorded and current, so the entry is dropped.
            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblActivityRate") AndAlso ChangeTracker.OriginalValues("tblActivityRate") Is tblActivityRate Then
                    ChangeTracker.OriginalValues.Remove("tblActivityRate")
                Else
                    ChangeTracker.RecordOriginalValue("tblActivityRate", previousValue)
                End If
                ' A related object joined to a tracked line has tracking started on it as well, so
                ' its later changes are recorded.
                If tblActivityRate IsNot Nothing AndAlso Not tblActivityRate.ChangeTracker.ChangeTrackingEnabled Then
                    tblActivityRate.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Same steps as FixuptblActivityRate, but with no skipKeys parameter; Department is a
        ''' Guid, so clearing the link leaves the last department key in place.
        ''' </summary>
        Private Sub FixuptblDepartment(previousValue As tblDepartment)
            If IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblDLInvoiceLines.Contains(Me) Then
                previousValue.tblDLInvoiceLines.Remove(Me)
            End If

            If tblDepartment IsNot Nothing Then
                If Not tblDepartment.tblDLInvoiceLines.Contains(Me) Then
                    tblDepartment.tblDLInvoiceLines.Add(Me)
                End If

                Department = tblDepartment.Department
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblDepartment") AndAlso ChangeTracker.OriginalValues("tblDepartment") Is tblDepartment Then
                    ChangeTracker.OriginalValues.Remove("tblDepartment")
                Else
                    ChangeTracker.RecordOriginalValue("tblDepartment", previousValue)
                End If
                If tblDepartment IsNot Nothing AndAlso Not tblDepartment.ChangeTracker.ChangeTrackingEnabled Then
                    tblDepartment.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Same steps as FixuptblDepartment. Copying TransID from the new invoice runs the TransID
        ''' setter, which finds the keys equal and leaves the invoice attached. Clearing the link
        ''' keeps the old TransID.
        ''' </summary>
        Private Sub FixuptblDLInvoice(previousValue As tblDLInvoice)
            If IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblDLInvoiceLines.Contains(Me) Then
                previousValue.tblDLInvoiceLines.Remove(Me)
            End If

            If tblDLInvoice IsNot Nothing Then
                If Not tblDLInvoice.tblDLInvoiceLines.Contains(Me) Then
                    tblDLInvoice.tblDLInvoiceLines.Add(Me)
                End If

                ' When the key differs, this assignment marks the line Modified through
                ' OnPropertyChanged, although the navigation change alone would not.
                TransID = tblDLInvoice.TransID
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblDLInvoice") AndAlso ChangeTracker.OriginalValues("tblDLInvoice") Is tblDLInvoice Then
                    ChangeTracker.OriginalValues.Remove("tblDLInvoice")
                Else
                    ChangeTracker.RecordOriginalValue("tblDLInvoice", previousValue)
                End If
                If tblDLInvoice IsNot Nothing AndAlso Not tblDLInvoice.ChangeTracker.ChangeTrackingEnabled Then
                    tblDLInvoice.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Same steps as FixuptblDepartment for the funding link; clearing it keeps the old Funding
        ''' Guid.
        ''' </summary>
        Private Sub FixuptblFunding(previousValue As tblFunding)
            If IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblDLInvoiceLines.Contains(Me) Then
                previousValue.tblDLInvoiceLines.Remove(Me)
            End If

            If tblFunding IsNot Nothing Then
                If Not tblFunding.tblDLInvoiceLines.Contains(Me) Then
                    tblFunding.tblDLInvoiceLines.Add(Me)
                End If

                Funding = tblFunding.Funding
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblFunding") AndAlso ChangeTracker.OriginalValues("tblFunding") Is tblFunding Then
                    ChangeTracker.OriginalValues.Remove("tblFunding")
                Else
                    ChangeTracker.RecordOriginalValue("tblFunding", previousValue)
                End If
                If tblFunding IsNot Nothing AndAlso Not tblFunding.ChangeTracker.ChangeTrackingEnabled Then
                    tblFunding.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Same steps as FixuptblDepartment, copying LedgerCodeId from the ledger code object;
        ''' clearing the link keeps the old LedgerCodeID.
        ''' </summary>
        Private Sub FixuptblLedgerCode(previousValue As tblLedgerCode)
            If IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblDLInvoiceLines.Contains(Me) Then
                previousValue.tblDLInvoiceLines.Remove(Me)
            End If

            If tblLedgerCode IsNot Nothing Then
                If Not tblLedgerCode.tblDLInvoiceLines.Contains(Me) Then
                    tblLedgerCode.tblDLInvoiceLines.Add(Me)
                End If

                LedgerCodeID = tblLedgerCode.LedgerCodeId
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblLedgerCode") AndAlso ChangeTracker.OriginalValues("tblLedgerCode") Is tblLedgerCode Then
                    ChangeTracker.OriginalValues.Remove("tblLedgerCode")
                Else
                    ChangeTracker.RecordOriginalValue("tblLedgerCode", previousValue)
                End If
                If tblLedgerCode IsNot Nothing AndAlso Not tblLedgerCode.ChangeTracker.ChangeTrackingEnabled Then
                    tblLedgerCode.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Same steps as FixuptblActivityRate for the pupil link: PupilID follows the new pupil's
        ''' key, and it becomes Nothing when the link is cleared unless skipKeys is True.
        ''' </summary>
        Private Sub FixuptblPupil(previousValue As tblPupil, Optional skipKeys As Boolean = False)
            If IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblDLInvoiceLines.Contains(Me) Then
                previousValue.tblDLInvoiceLines.Remove(Me)
            End If

            If tblPupil IsNot Nothing Then
                If Not tblPupil.tblDLInvoiceLines.Contains(Me) Then
                    tblPupil.tblDLInvoiceLines.Add(Me)
                End If

                PupilID = tblPupil.PupilID
            ElseIf Not skipKeys Then
                PupilID = Nothing
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblPupil") AndAlso ChangeTracker.OriginalValues("tblPupil") Is tblPupil Then
                    ChangeTracker.OriginalValues.Remove("tblPupil")
                Else
                    ChangeTracker.RecordOriginalValue("tblPupil", previousValue)
                End If
                If tblPupil IsNot Nothing AndAlso Not tblPupil.ChangeTracker.ChangeTrackingEnabled Then
                    tblPupil.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Same steps as FixuptblActivityRate for the school link: SchoolID follows the new
        ''' school's key, and it becomes Nothing when the link is cleared unless skipKeys is True.
        ''' </summary>
        Private Sub FixuptblSchool(previousValue As tblSchool, Optional skipKeys As Boolean = False)
            If IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblDLInvoiceLines.Contains(Me) Then
                previousValue.tblDLInvoiceLines.Remove(Me)
            End If

            If tblSchool IsNot Nothing Then
                If Not tblSchool.tblDLInvoiceLines.Contains(Me) Then
                    tblSchool.tblDLInvoiceLines.Add(Me)
                End If

                SchoolID = tblSchool.SchoolID
            ElseIf Not skipKeys Then
                SchoolID = Nothing
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblSchool") AndAlso ChangeTracker.OriginalValues("tblSchool") Is tblSchool Then
                    ChangeTracker.OriginalValues.Remove("tblSchool")
                Else
                    ChangeTracker.RecordOriginalValue("tblSchool", previousValue)
                End If
                If tblSchool IsNot Nothing AndAlso Not tblSchool.ChangeTracker.ChangeTrackingEnabled Then
                    tblSchool.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Same steps as FixuptblDepartment. Only the VATCode key is copied from the VAT code
        ''' object; VATRate and VATValue on the line are left as they were.
        ''' </summary>
        Private Sub FixuptblVATCode(previousValue As tblVATCode)
            If IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblDLInvoiceLines.Contains(Me) Then
                previousValue.tblDLInvoiceLines.Remove(Me)
            End If

            If tblVATCode IsNot Nothing Then
                If Not tblVATCode.tblDLInvoiceLines.Contains(Me) Then
                    tblVATCode.tblDLInvoiceLines.Add(Me)
                End If

                VATCode = tblVATCode.VATCode
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblVATCode") AndAlso ChangeTracker.OriginalValues("tblVATCode") Is tblVATCode Then
                    ChangeTracker.OriginalValues.Remove("tblVATCode")
                Else
                    ChangeTracker.RecordOriginalValue("tblVATCode", previousValue)
                End If
                If tblVATCode IsNot Nothing AndAlso Not tblVATCode.ChangeTracker.ChangeTrackingEnabled Then
                    tblVATCode.StartTracking()
                End If
            End If
        End Sub

#End Region

    End Class

End Namespace
