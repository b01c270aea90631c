' Models one academic year of a teacher contract as a change-tracked entity: a Guid key, a Guid
' link to the parent contract, summary hour totals and 53 per-week hour slots. Each non-key scalar
' setter follows the same core path: skip if the value is unchanged, record the old value in the
' shared ObjectChangeTracker, store the new value, then call OnPropertyChanged, which raises
' PropertyChanged and promotes the tracker state to Modified. The tblTeacherContract navigation
' property and the TeacherContract foreign key keep each other in step through
' FixuptblTeacherContract, which also keeps the parent's tblTeacherContractYears collection in
' sync. Deserialization callbacks set and clear a flag that suppresses that fixup while the
' serializer rebuilds the graph, and Clone relies on the same serializer round trip.
Imports Tortenix.Manager.DataObject
Imports System.ComponentModel
Imports System.Runtime.Serialization

Namespace Models

    ''' <summary>
    ''' Serializable marks the type for the runtime formatters, and DataContract marks it for
    ''' DataContractSerializer, which Clone uses. IsReference:=True makes that serializer write each
    ''' object once and refer back to it. A graph needs this when this child points to its parent
    ''' contract and the parent's tblTeacherContractYears collection points back. KnownType lets the
    ''' serializer accept the parent type when it appears through the navigation property.
    ''' </summary>
    <Serializable()>
    <DataContract(IsReference:=True)>
    <KnownType(GetType(tblTeacherContract))>
    Public Class tblTeacherContractYear
        Implements IObjectWithChangeTracker, INotifyPropertyChanged

        ''' <summary>
        ''' Primary key of this row. EntityKey reads it, and it can change only while untracked or
        ''' in the Added state, as enforced by the TeacherContractYear setter.
        ''' </summary>
        Private _teacherContractYear As System.Guid
        ''' <summary>
        ''' Foreign key to the parent contract. Outside deserialization, setting tblTeacherContract
        ''' to a parent copies that parent's TeacherContract value into this field.
        ''' </summary>
        Private _teacherContract As System.Guid
        ''' <summary>
        ''' Stored as Short, so the year must fit in -32768..32767; the constructor leaves it at 0.
        ''' </summary>
        Private _academicYear As Short
        ''' <summary>
        ''' Byte, so the count ranges from 0 to 255. No code here checks it against how many Week
        ''' slots hold non-zero hours.
        ''' </summary>
        Private _contractedWeeks As Byte
        ''' <summary>
        ''' The three hour totals are Short and independent of the weekly slots; nothing in this
        ''' class sums the weeks into them or compares them with each other.
        ''' </summary>
        Private _unprogrammedHours As Short
        Private _contactHours As Short
        Private _otherDirectedHours As Short
        ''' <summary>
        ''' Fifty-three weekly slots, each a Byte holding 0..255. Because they are separate fields
        ''' rather than an array, each is its own DataMember and its own entry in
        ''' GetDataboundProperties. Adding or removing a slot means changing the field, the property
        ''' and that list together.
        ''' </summary>
        Private _week1Hours As Byte
        Private _week2Hours As Byte
        Private _week3Hours As Byte
        Private _week4Hours As Byte
        Private _week5Hours As Byte
        Private _week6Hours As Byte
        Private _week7Hours As Byte
        Private _week8Hours As Byte
        Private _week9Hours As Byte
        Private _week10Hours As Byte
        Private _week11Hours As Byte
        Private _week12Hours As Byte
        Private _week13Hours As Byte
        Private _week14Hours As Byte
        Private _week15Hours As Byte
        Private _week16Hours As Byte
        Private _week17Hours As Byte
        Private _week18Hours As Byte
        Private _week19Hours As Byte
        Private _week20Hours As Byte
        Private _week21Hours As Byte
        Private _week22Hours As Byte
        Private _week23Hours As Byte
        Private _week24Hours As Byte
        Private _week25Hours As Byte
        Private _week26Hours As Byte
        Private _week27Hours As Byte
        Private _week28Hours As Byte
        Private _week29Hours As Byte
        Private _week30Hours As Byte
        Private _week31Hours As Byte
        Private _week32Hours As Byte
        Private _week33Hours As Byte
        Private _week34Hours As Byte
        Private _week35Hours As Byte
        Private _week36Hours As Byte
        Private _week37Hours As Byte
        Private _week38Hours As Byte
        Private _week39Hours As Byte
        Private _week40Hours As Byte
        Private _week41Hours As Byte
        Private _week42Hours As Byte
        Private _week43Hours As Byte
        Private _week44Hours As Byte
        Private _week45Hours As Byte
        Private _week46Hours As Byte
        Private _week47Hours As Byte
        Private _week48Hours As Byte
        Private _week49Hours As Byte
        Private _week50Hours As Byte
        Private _week51Hours As Byte
        Private _week52Hours As Byte
        Private _week53Hours As Byte

        ''' <summary>
        ''' Gives a new entity fresh Guids for both its key and its parent link, so it is distinct
        ''' before any parent is attached. Attaching a parent later through tblTeacherContract
        ''' overwrites TeacherContract with that parent's key.
        ''' </summary>
        Public Sub New()
            ' This first assignment also creates the change tracker lazily. Since the new Guid
            ' differs from the field's default, the setter records Guid.Empty as the original
            ' TeacherContract, and OnPropertyChanged then moves the tracker to Modified unless it
            ' reports Added or Deleted.
            Me.TeacherContract = System.Guid.NewGuid()
            ' The key setter throws only when tracking is enabled and the state is not Added, so
            ' this line depends on the freshly created tracker failing one of those two
            ' conditions.
            Me.TeacherContractYear = System.Guid.NewGuid()
            ' These assignments pass zero, which equals each field's default. Each setter's
            ' Object.Equals check is therefore True, and nothing is recorded, no state changes and
            ' no event is raised.
            Me.AcademicYear = 0
            Me.ContractedWeeks = 0
            Me.ContactHours = 0
            Me.OtherDirectedHours = 0
            Me.UnprogrammedHours = 0
        End Sub

        ''' <summary>
        ''' Reads the key from the field rather than the property; the call involves no tracker.
        ''' </summary>
        Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
            Return Me._teacherContractYear
        End Function

        ''' <summary>
        ''' Fixed label for this record type, identical for every instance.
        ''' </summary>
        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return "Teacher Contract Year"
        End Function

        ''' <summary>
        ''' Builds a new list on every call with 59 names: the foreign key, five summary values, and
        ''' Week1Hours through Week53Hours in order. The primary key TeacherContractYear and the
        ''' tblTeacherContract navigation property are not included. The names are plain strings, so
        ''' renaming a property does not update this list.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            Dim boundFields As New List(Of String)
            boundFields.Add("TeacherContract")
            boundFields.Add("AcademicYear")
            boundFields.Add("ContractedWeeks")
            boundFields.Add("UnprogrammedHours")
            boundFields.Add("ContactHours")
            boundFields.Add("OtherDirectedHours")
            boundFields.Add("Week1Hours")
            boundFields.Add("Week2Hours")
            boundFields.Add("Week3Hours")
            boundFields.Add("Week4Hours")
            boundFields.Add("Week5Hours")
            boundFields.Add("Week6Hours")
            boundFields.Add("Week7Hours")
            boundFields.Add("Week8Hours")
            boundFields.Add("Week9Hours")
            boundFields.Add("Week10Hours")
            boundFields.Add("Week11Hours")
            boundFields.Add("Week12Hours")
            boundFields.Add("Week13Hours")
            boundFields.Add("Week14Hours")
            boundFields.Add("Week15Hours")
            boundFields.Add("Week16Hours")
            boundFields.Add("Week17Hours")
            boundFields.Add("Week18Hours")
            boundFields.Add("Week19Hours")
            boundFields.Add("Week20Hours")
            boundFields.Add("Week21Hours")
            boundFields.Add("Week22Hours")
            boundFields.Add("Week23Hours")
            boundFields.Add("Week24Hours")
            boundFields.Add("Week25Hours")
            boundFields.Add("Week26Hours")
            boundFields.Add("Week27Hours")
            boundFields.Add("Week28Hours")
            boundFields.Add("Week29Hours")
            boundFields.Add("Week30Hours")
            boundFields.Add("Week31Hours")
            boundFields.Add("Week32Hours")
            boundFields.Add("Week33Hours")
            boundFields.Add("Week34Hours")
            boundFields.Add("Week35Hours")
            boundFields.Add("Week36Hours")
            boundFields.Add("Week37Hours")
            boundFields.Add("Week38Hours")
            boundFields.Add("Week39Hours")
            boundFields.Add("Week40Hours")
            boundFields.Add("Week41Hours")
            boundFields.Add("Week42Hours")
            boundFields.Add("Week43Hours")
            boundFields.Add("Week44Hours")
            boundFields.Add("Week45Hours")
            boundFields.Add("Week46Hours")
            boundFields.Add("Week47Hours")
            boundFields.Add("Week48Hours")
            boundFields.Add("Week49Hours")
            boundFields.Add("Week50Hours")
            boundFields.Add("Week51Hours")
            boundFields.Add("Week52Hours")
            boundFields.Add("Week53Hours")
            Return boundFields
        End Function

        ''' <summary>
        ''' Lower-cases the name so the match ignores case: "TeacherContract", "teachercontract" and
        ''' "TEACHERCONTRACT" all return the tblTeacherContract type. Any other name falls through
        ''' to Nothing, and a Nothing argument fails at the ToLower call before the Select is
        ''' reached.
        ''' </summary>
        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
            Select Case ForeignKeyPropertyName.ToLower()
                Case "teachercontract"
                    Return GetType(tblTeacherContract)
            End Select
            Return Nothing
        End Function

        ''' <summary>
        ''' Constant plural name; it is the same text as the parent's collection property
        ''' tblTeacherContractYears used in FixuptblTeacherContract.
        ''' </summary>
        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return "tblTeacherContractYears"
        End Function

        Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
            Dim entityType As Type = Entity.GetType
            Return False
        End Function

        Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
            Dim entityType As Type = Entity.GetType
            Return False
        End Function

        ''' <summary>
        ''' Deep-copies through an in-memory DataContractSerializer round trip. WriteObject
        ''' serializes this entity with every DataMember, including the change tracker and the
        ''' tblTeacherContract navigation property, so the referenced parent object is written too.
        ''' ReadObject then rebuilds a separate graph, and the copy's OnDeserialized callback turns
        ''' its change tracking on.
        ''' </summary>
        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            ' The serializer is built for this concrete type, and the KnownType attribute on the
            ' class lets it also handle the parent contract found in the graph.
            Dim serializer As New DataContractSerializer(GetType(tblTeacherContractYear))
            ' The stream keeps the round trip in process, and Using disposes it once the copy has
            ' been produced.
            Using stream As New IO.MemoryStream()
                serializer.WriteObject(stream, Me)
                ' Rewinds to the start of what WriteObject just wrote; without it ReadObject would
                ' begin at the end of the stream and find no object to read.
                stream.Position = 0
                ' ReadObject returns Object, so the cast restores the concrete type before it is
                ' handed back as IObjectWithChangeTracker.
                Return DirectCast(serializer.ReadObject(stream), tblTeacherContractYear)
            End Using
        End Function

        ''' <summary>
        ''' The key is a DataMember, so serialization and Clone carry it across.
        ''' </summary>
        <DataMember()>
        Public Property TeacherContractYear() As System.Guid
            Get
                Return Me._teacherContractYear
            End Get
            Set(ByVal value As System.Guid)
                ' Assigning the Guid already held does nothing, so it never throws, even on a
                ' tracked entity that is not Added.
                If Not Object.Equals(Me._teacherContractYear, value) Then
                    ' Key changes are allowed when tracking is off or the entity is Added.
                    ' Otherwise the exception is raised before the field changes, leaving the
                    ' entity untouched. Unlike the other setters, this one records no original
                    ' value for the key.
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        If Me.ChangeTracker.State <> ObjectState.Added Then
                            Throw New InvalidOperationException("The property 'TeacherContractYear' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                        End If
                    End If
                    Me._teacherContractYear = value
                    Me.OnPropertyChanged("TeacherContractYear")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property TeacherContract() As System.Guid
            Get
                Return Me._teacherContract
            End Get
            Set(value As System.Guid)
                ' Object.Equals compares the two boxed Guids by value, so reassigning an equal
                ' Guid is ignored.
                If Not Object.Equals(Me._teacherContract, value) Then
                    ' The old key is recorded before anything else. The tracker therefore holds
                    ' the value from before this assignment even if the navigation is cleared
                    ' below.
                    Me.ChangeTracker.RecordOriginalValue("TeacherContract", Me._teacherContract)
                    ' Skipped during deserialization, when the parent reference and the key arrive
                    ' in serializer order and may not yet agree.
                    If Not Me.IsDeserializing Then
                        If Me.tblTeacherContract IsNot Nothing Then
                            ' If the loaded parent already carries this key, the navigation is
                            ' kept. FixuptblTeacherContract takes this path when it copies the
                            ' parent's key here, so the fixup does not undo its own attachment.
                            If Not Object.Equals(Me.tblTeacherContract.TeacherContract, value) Then
                                ' A different key means the loaded parent no longer matches, so it
                                ' is detached through the property, whose fixup removes this
                                ' entity from the old parent's tblTeacherContractYears. Example:
                                ' the parent has key A and the new value is B. The parent is
                                ' cleared, the entity leaves A's collection, and the field becomes
                                ' B on the next line.
                                Me.tblTeacherContract = Nothing
                            End If
                        End If
                    End If
                    Me._teacherContract = value
                    Me.OnPropertyChanged("TeacherContract")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property AcademicYear As Short
            Get
                Return Me._academicYear
            End Get
            Set(value As Short)
                ' The equality test keeps redundant assignments, such as writing back a value just
                ' read, from recording an original value or marking the entity Modified.
                If Not Object.Equals(Me._academicYear, value) Then
                    Me.ChangeTracker.RecordOriginalValue("AcademicYear", Me._academicYear)
                    Me._academicYear = value
                    Me.OnPropertyChanged("AcademicYear")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property ContractedWeeks As Byte
            Get
                Return Me._contractedWeeks
            End Get
            Set(value As Byte)
                If Not Object.Equals(Me._contractedWeeks, value) Then
                    Me.ChangeTracker.RecordOriginalValue("ContractedWeeks", Me._contractedWeeks)
                    Me._contractedWeeks = value
                    Me.OnPropertyChanged("ContractedWeeks")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property UnprogrammedHours As Short
            Get
                Return Me._unprogrammedHours
            End Get
            Set(value As Short)
                If Not Object.Equals(Me._unprogrammedHours, value) Then
                    Me.ChangeTracker.RecordOriginalValue("UnprogrammedHours", Me._unprogrammedHours)
                    Me._unprogrammedHours = value
                    Me.OnPropertyChanged("UnprogrammedHours")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property ContactHours As Short
            Get
                Return Me._contactHours
            End Get
            Set(value As Short)
                If Not Object.Equals(Me._contactHours, value) Then
                    Me.ChangeTracker.RecordOriginalValue("ContactHours", Me._contactHours)
                    Me._contactHours = value
                    Me.OnPropertyChanged("ContactHours")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property OtherDirectedHours As Short
            Get
                Return Me._otherDirectedHours
            End Get
            Set(value As Short)
                If Not Object.Equals(Me._otherDirectedHours, value) Then
                    Me.ChangeTracker.RecordOriginalValue("OtherDirectedHours", Me._otherDirectedHours)
                    Me._otherDirectedHours = value
                    Me.OnPropertyChanged("OtherDirectedHours")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Week1Hours through Week53Hours share one shape. Each passes its own name as a string to
        ''' RecordOriginalValue and OnPropertyChanged, and that string must match the property name.
        ''' Otherwise the recorded original value and the change notification would be filed under a
        ''' name no binding or tracker lookup uses.
        ''' </summary>
        <DataMember()>
        Public Property Week1Hours As Byte
            Get
                Return Me._week1Hours
            End Get
            Set(value As Byte)
                If Not Object.Equals(Me._week1Hours, value) Then
                    Me.ChangeTracker.RecordOriginalValue("Week1Hours", Me._week1Hours)
                    Me._week1Hours = value
                    Me.OnPropertyChanged("Week1Hours")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property Week2Hours As Byte
            Get
                Return Me._week2Hours
            End Get
            Set(value As Byte)
                If Not Object.Equals(Me._week2Hours, value) Then
                    Me.ChangeTracker.RecordOriginalValue("Week2Hours", Me._week2Hours)
                    Me._week2Hours = value
                    Me.OnPropertyChanged("Week2Hours")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property Week3Hours As Byte
            Get
                Return Me._week3Hours
            End Get
            Set(value As Byte)
                If Not Object.Equals(Me._week3Hours, value) Then
                    Me.ChangeTracker.RecordOriginalValue("Week3Hours", Me._week3Hours)
                    Me._week3Hours = value
                    Me.OnPropertyChanged("Week3Hours")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property Week4Hours As Byte
            Get
                Return Me._week4Hours
            End Get
            Set(value As Byte)
                If Not Object.Equals(Me._week4Hours, value) Then
                    Me.ChangeTracker.RecordOriginalValue("Week4Hours", Me._week4Hours)
                    Me._week4Hours = value
                    Me.OnPropertyChanged("Week4Hours")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property Week5Hours As Byte
            Get
                Return Me._week5Hours
            End Get
            Set(value As Byte)
                If Not Object.Equals(Me._week5Hours, value) Then
                    Me.ChangeTracker.RecordOriginalValue("Week5Hours", Me._week5Hours)
                    Me._week5Hours = value
                    Me.OnPropertyChanged("Week5Hours")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property Week6Hours As Byte
            Get
                Return Me._week6Hours
            End Get
            Set(value As Byte)
                If Not Object.Equals(Me._week6Hours, value) Then
                    Me.ChangeTracker.RecordOriginalValue("Week6Hours", Me._week6Hours)
                    Me._week6Hours = value
                    Me.OnPropertyChanged("Week6Hours")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property Week7Hours As Byte
            Get
                Return Me._week7Hours
            End Get
            Set(value As Byte)
                If Not Object.Equals(Me._week7Hours, value) Then
                    Me.ChangeTracker.RecordOriginalValue("Week7Hours", Me._week7Hours)
                    Me._week7Hours = value
                    Me.OnPropertyChanged("Week7Hours")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property Week8Hours As Byte
            Get
                Return Me._week8Hours
            End Get
            Set(value As Byte)
                If Not Object.Equals(Me._week8Hours, value) Then
                    Me.ChangeTracker.RecordOriginalValue("Week8Hours", Me._week8Hours)
                    Me._week8Hours = value
                    Me.OnPropertyChanged("Week8Hours")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property Week9Hours As Byte
            Get
                Return Me._week9Hours
            End Get
            Set(value As Byte)
                If Not Object.Equals(Me._week9Hours, value) Then
                    Me.ChangeTracker.RecordOriginalValue("Week9Hours", Me._week9Hours)
                    Me._week9Hours = value
                    Me.OnPropertyChanged("Week9Hours")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property Week10Hours As Byte
            Get
                Return Me._week10Hours
            End Get
            Set(value As Byte)
                If Not Object.Equals(Me._week10Hours, value) Then
                    Me.ChangeTracker.RecordOriginalValue("Week10Hours", Me._week10Hours)
                    Me._week10Hours = value
                    Me.OnPropertyChanged("Week10Hours")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property Week11Hours As Byte
            Get
                Return Me._week11Hours
            End Get
            Set(value As Byte)
                If Not Object.Equals(Me._week11Hours, value) Then
                    Me.ChangeTracker.RecordOriginalValue("Week11Hours", Me._week11Hours)
                    Me._week11Hours = value
                    Me.OnPropertyChanged("Week11Hours")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property Week12Hours As Byte
            Get
                Return Me._week12Hours
            End Get
            Set(value As Byte)
                If Not Object.Equals(Me._week12Hours, value) Then
                    Me.ChangeTracker.RecordOriginalValue("Week12Hours", Me._week12Hours)
                    Me._week12Hours = value
                    Me.OnPropertyChanged("Week12Hours")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property Week13Hours As Byte
            Get
                Return Me._week13Hours
            End Get
            Set(value As Byte)
                If Not Object.Equals(Me._week13Hours, value) Then
                    Me.ChangeTracker.RecordOriginalValue("Week13Hours", Me._week13Hours)
                    Me._week13Hours = value
                    Me.OnPropertyChanged("Week13Hours")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property Week14Hours As Byte
            Get
                Return Me._week14Hours
            End Get
            Set(value As Byte)
                If Not Object.Equals(Me._week14Hours, value) Then
                    Me.ChangeTracker.RecordOriginalValue("Week14Hours", Me._week14Hours)
                    Me._week14Hours = value
                    Me.OnPropertyChanged("Week14Hours")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property Week15Hours As Byte
            Get
                Return Me._week15Hours
            End Get
            Set(value As Byte)
                If Not Object.Equals(Me._week15Hours, value) Then
                    Me.ChangeTracker.RecordOriginalValue("Week15Hours", Me._week15Hours)
                    Me._week15Hours = value
                    Me.OnPropertyChanged("Week15Hours")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property Week16Hours As Byte
            Get
                Return Me._week16Hours
            End Get
            Set(value As Byte)
                If Not Object.Equals(Me._week16Hours, value) Then
                    Me.ChangeTracker.RecordOriginalValue("Week16Hours", Me._week16Hours)
                    Me._week16Hours = value
                    Me.OnPropertyChanged("Week16Hours")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property Week17Hours As Byte
            Get
                Return Me._week17Hours
            End Get
            Set(value As Byte)
                If Not Object.Equals(Me._week17Hours, value) Then
                    Me.ChangeTracker.RecordOriginalValue("Week17Hours", Me._week17Hours)
                    Me._week17Hours = value
                    Me.OnPropertyChanged("Week17Hours")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property Week18Hours As Byte
            Get
                Return Me._week18Hours
            End Get
            Set(value As Byte)
                If Not Object.Equals(Me._week18Hours, value) Then
                    Me.ChangeTracker.RecordOriginalValue("Week18Hours", Me._week18Hours)
                    Me._week18Hours = value
                    Me.OnPropertyChanged("Week18Hours")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property Week19Hours As Byte
            Get
                Return Me._week19Hours
            End Get
            Set(value As Byte)
                If Not Object.Equals(Me._week19Hours, value) Then
                    Me.ChangeTracker.RecordOriginalValue("Week19Hours", Me._week19Hours)
                    Me._week19Hours = value
                    Me.OnPropertyChanged("Week19Hours")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property Week20Hours As Byte
            Get
                Return Me._week20Hours
            End Get
            Set(value As Byte)
                If Not Object.Equals(Me._week20Hours, value) Then
                    Me.ChangeTracker.RecordOriginalValue("Week20Hours", Me._week20Hours)
                    Me._week20Hours = value
                    Me.OnPropertyChanged("Week20Hours")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property Week21Hours As Byte
            Get
                Return Me._week21Hours
            End Get
            Set(value As Byte)
                If Not Object.Equals(Me._week21Hours, value) Then
                    Me.ChangeTracker.RecordOriginalValue("Week21Hours", Me._week21Hours)
                    Me._week21Hours = value
                    Me.OnPropertyChanged("Week21Hours")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property Week22Hours As Byte
            Get
                Return Me._week22Hours
            End Get
            Set(value As Byte)
                If Not Object.Equals(Me._week22Hours, value) Then
                    Me.ChangeTracker.RecordOriginalValue("Week22Hours", Me._week22Hours)
                    Me._week22Hours = value
                    Me.OnPropertyChanged("Week22Hours")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property Week23Hours As Byte
            Get
                Return Me._week23Hours
            End Get
            Set(value As Byte)
                If Not Object.Equals(Me._week23Hours, value) Then
                    Me.ChangeTracker.RecordOriginalValue("Week23Hours", Me._week23Hours)
                    Me._week23Hours = value
                    Me.OnPropertyChanged("Week23Hours")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property Week24Hours As Byte
            Get
                Return Me._week24Hours
            End Get
            Set(value As Byte)
                If Not Object.Equals(Me._week24Hours, value) Then
                    Me.ChangeTracker.RecordOriginalValue("Week24Hours", Me._week24Hours)
                    Me._week24Hours = value
                    Me.OnPropertyChanged("Week24Hours")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property Week25Hours As Byte
            Get
                Return Me._week25Hours
            End Get
            Set(value As Byte)
                If Not Object.Equals(Me._week25Hours, value) Then
                    Me.ChangeTracker.RecordOriginalValue("Week25Hours", Me._week25Hours)
                    Me._week25Hours = value
                    Me.OnPropertyChanged("Week25Hours")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property Week26Hours As Byte
            Get
                Return Me._week26Hours
            End Get
            Set(value As Byte)
                If Not Object.Equals(Me._week26Hours, value) Then
                    Me.ChangeTracker.RecordOriginalValue("Week26Hours", Me._week26Hours)
                    Me._week26Hours = value
                    Me.OnPropertyChanged("Week26Hours")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property Week27Hours As Byte
            Get
                Return Me._week27Hours
            End Get
            Set(value As Byte)
                ' Any Byte value is accepted for a week; no limit per week or total across weeks
                ' is checked in this class.
                If Not Object.Equals(Me._week27Hours, value) Then
                    Me.ChangeTracker.RecordOriginalValue("Week27Hours", Me._week27Hours)
                    Me._week27Hours = value
                    Me.OnPropertyChanged("Week27Hours")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property Week28Hours As Byte
            Get
                Return Me._week28Hours
            End Get
            Set(value As Byte)
                If Not Object.Equals(Me._week28Hours, value) Then
                    Me.ChangeTracker.RecordOriginalValue("Week28Hours", Me._week28Hours)
                    Me._week28Hours = value
                    Me.OnPropertyChanged("Week28Hours")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property Week29Hours As Byte
            Get
                Return Me._week29Hours
            End Get
            Set(value As Byte)
                If Not Object.Equals(Me._week29Hours, value) Then
                    Me.ChangeTracker.RecordOriginalValue("Week29Hours", Me._week29Hours)
                    Me._week29Hours = value
                    Me.OnPropertyChanged("Week29Hours")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property Week30Hours As Byte
            Get
                Return Me._week30Hours
            End Get
            Set(value As Byte)
                If Not Object.Equals(Me._week30Hours, value) Then
                    Me.ChangeTracker.RecordOriginalValue("Week30Hours", Me._week30Hours)
                    Me._week30Hours = value
                    Me.OnPropertyChanged("Week30Hours")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property Week31Hours As Byte
            Get
                Return Me._week31Hours
            End Get
            Set(value As Byte)
                If Not Object.Equals(Me._week31Hours, value) Then
                    Me.ChangeTracker.RecordOriginalValue("Week31Hours", Me._week31Hours)
                    Me._week31Hours = value
                    Me.OnPropertyChanged("Week31Hours")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property Week32Hours As Byte
            Get
                Return Me._week32Hours
            End Get
            Set(value As Byte)
                If Not Object.Equals(Me._week32Hours, value) Then
                    Me.ChangeTracker.RecordOriginalValue("Week32Hours", Me._week32Hours)
                    Me._week32Hours = value
                    Me.OnPropertyChanged("Week32Hours")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property Week33Hours As Byte
            Get
                Return Me._week33Hours
            End Get
            Set(value As Byte)
                If Not Object.Equals(Me._week33Hours, value) Then
                    Me.ChangeTracker.RecordOriginalValue("Week33Hours", Me._week33Hours)
                    Me._week33Hours = value
                    Me.OnPropertyChanged("Week33Hours")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property Week34Hours As Byte
            Get
                Return Me._week34Hours
            End Get
            Set(value As Byte)
                If Not Object.Equals(Me._week34Hours, value) Then
                    Me.ChangeTracker.RecordOriginalValue("Week34Hours", Me._week34Hours)
                    Me._week34Hours = value
                    Me.OnPropertyChanged("Week34Hours")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property Week35Hours As Byte
            Get
                Return Me._week35Hours
            End Get
            Set(value As Byte)
                If Not Object.Equals(Me._week35Hours, value) Then
                    Me.ChangeTracker.RecordOriginalValue("Week35Hours", Me._week35Hours)
                    Me._week35Hours = value
                    Me.OnPropertyChanged("Week35Hours")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property Week36Hours As Byte
            Get
                Return Me._week36Hours
            End Get
            Set(value As Byte)
                If Not Object.Equals(Me._week36Hours, value) Then
                    Me.ChangeTracker.RecordOriginalValue("Week36Hours", Me._week36Hours)
                    Me._week36Hours = value
                    Me.OnPropertyChanged("Week36Hours")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property Week37Hours As Byte
            Get
                Return Me._week37Hours
            End Get
            Set(value As Byte)
                If Not Object.Equals(Me._week37Hours, value) Then
                    Me.ChangeTracker.RecordOriginalValue("Week37Hours", Me._week37Hours)
                    Me._week37Hours = value
                    Me.OnPropertyChanged("Week37Hours")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property Week38Hours As Byte
            Get
                Return Me._week38Hours
            End Get
            Set(value As Byte)
                If Not Object.Equals(Me._week38Hours, value) Then
                    Me.ChangeTracker.RecordOriginalValue("Week38Hours", Me._week38Hours)
                    Me._week38Hours = value
                    Me.OnPropertyChanged("Week38Hours")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property Week39Hours As Byte
            Get
                Return Me._week39Hours
            End Get
            Set(value As Byte)
                If Not Object.Equals(Me._week39Hours, value) Then
                    Me.ChangeTracker.RecordOriginalValue("Week39Hours", Me._week39Hours)
                    Me._week39Hours = value
                    Me.OnPropertyChanged("Week39Hours")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property Week40Hours As Byte
            Get
                Return Me._week40Hours
            End Get
            Set(value As Byte)
                If Not Object.Equals(Me._week40Hours, value) Then
                    Me.ChangeTracker.RecordOriginalValue("Week40Hours", Me._week40Hours)
                    Me._week40Hours = value
                    Me.OnPropertyChanged("Week40Hours")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property Week41Hours As Byte
            Get
                Return Me._week41Hours
            End Get
            Set(value As Byte)
                If Not Object.Equals(Me._week41Hours, value) Then
                    Me.ChangeTracker.RecordOriginalValue("Week41Hours", Me._week41Hours)
                    Me._week41Hours = value
                    Me.OnPropertyChanged("Week41Hours")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property Week42Hours As Byte
            Get
                Return Me._week42Hours
            End Get
            Set(value As Byte)
                If Not Object.Equals(Me._week42Hours, value) Then
                    Me.ChangeTracker.RecordOriginalValue("Week42Hours", Me._week42Hours)
                    Me._week42Hours = value
                    Me.OnPropertyChanged("Week42Hours")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property Week43Hours As Byte
            Get
                Return Me._week43Hours
            End Get
            Set(value As Byte)
                If Not Object.Equals(Me._week43Hours, value) Then
                    Me.ChangeTracker.RecordOriginalValue("Week43Hours", Me._week43Hours)
                    Me._week43Hours = value
                    Me.OnPropertyChanged("Week43Hours")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property Week44Hours As Byte
            Get
                Return Me._week44Hours
            End Get
            Set(value As Byte)
                If Not Object.Equals(Me._week44Hours, value) Then
                    Me.ChangeTracker.RecordOriginalValue("Week44Hours", Me._week44Hours)
                    Me._week44Hours = value
                    Me.OnPropertyChanged("Week44Hours")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property Week45Hours As Byte
            Get
                Return Me._week45Hours
            End Get
            Set(value As Byte)
                If Not Object.Equals(Me._week45Hours, value) Then
                    Me.ChangeTracker.RecordOriginalValue("Week45Hours", Me._week45Hours)
                    Me._week45Hours = value
                    Me.OnPropertyChanged("Week45Hours")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property Week46Hours As Byte
            Get
                Return Me._week46Hours
            End Get
            Set(value As Byte)
                If Not Object.Equals(Me._week46Hours, value) Then
                    Me.ChangeTracker.RecordOriginalValue("Week46Hours", Me._week46Hours)
                    Me._week46Hours = value
                    Me.OnPropertyChanged("Week46Hours")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property Week47Hours As Byte
            Get
                Return Me._week47Hours
            End Get
            Set(value As Byte)
                If Not Object.Equals(Me._week47Hours, value) Then
                    Me.ChangeTracker.RecordOriginalValue("Week47Hours", Me._week47Hours)
                    Me._week47Hours = value
                    Me.OnPropertyChanged("Week47Hours")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property Week48Hours As Byte
            Get
                Return Me._week48Hours
            End Get
            Set(value As Byte)
                If Not Object.Equals(Me._week48Hours, value) Then
                    Me.ChangeTracker.RecordOriginalValue("Week48Hours", Me._week48Hours)
                    Me._week48Hours = value
                    Me.OnPropertyChanged("Week48Hours")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property Week49Hours As Byte
            Get
                Return Me._week49Hours
            End Get
            Set(value As Byte)
                If Not Object.Equals(Me._week49Hours, value) Then
                    Me.ChangeTracker.RecordOriginalValue("Week49Hours", Me._week49Hours)
                    Me._week49Hours = value
                    Me.OnPropertyChanged("Week49Hours")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property Week50Hours As Byte
            Get
                Return Me._week50Hours
            End Get
            Set(value As Byte)
                If Not Object.Equals(Me._week50Hours, value) Then
                    Me.ChangeTracker.RecordOriginalValue("Week50Hours", Me._week50Hours)
                    Me._week50Hours = value
                    Me.OnPropertyChanged("Week50Hours")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property Week51Hours As Byte
            Get
                Return Me._week51Hours
            End Get
            Set(value As Byte)
                If Not Object.Equals(Me._week51Hours, value) Then
                    Me.ChangeTracker.RecordOriginalValue("Week51Hours", Me._week51Hours)
                    Me._week51Hours = value
                    Me.OnPropertyChanged("Week51Hours")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property Week52Hours As Byte
            Get
                Return Me._week52Hours
            End Get
            Set(value As Byte)
                If Not Object.Equals(Me._week52Hours, value) Then
                    Me.ChangeTracker.RecordOriginalValue("Week52Hours", Me._week52Hours)
                    Me._week52Hours = value
                    Me.OnPropertyChanged("Week52Hours")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Last weekly slot; GetDataboundProperties lists exactly these 53 slots, from Week1Hours
        ''' to Week53Hours.
        ''' </summary>
        <DataMember()>
        Public Property Week53Hours As Byte
            Get
                Return Me._week53Hours
            End Get
            Set(value As Byte)
                If Not Object.Equals(Me._week53Hours, value) Then
                    Me.ChangeTracker.RecordOriginalValue("Week53Hours", Me._week53Hours)
                    Me._week53Hours = value
                    Me.OnPropertyChanged("Week53Hours")
                End If
            End Set
        End Property

#Region " Navigation Properties "

        ''' <summary>
        ''' Backing field for the parent contract. It is the reference the setter compares with Is
        ''' and the value handed to the fixup as the previous parent.
        ''' </summary>
        Private _tblTeacherContract As tblTeacherContract
        <DataMember()>
        Public Property tblTeacherContract As tblTeacherContract
            Get
                Return Me._tblTeacherContract
            End Get
            Set(value As tblTeacherContract)
                ' Uses reference identity, not value equality: reassigning the same instance is
                ' ignored, while a different instance with identical data still runs the fixup.
                If Not (Me._tblTeacherContract Is value) Then
                    ' The old parent is captured before it is overwritten, because the fixup needs
                    ' it to leave that parent's collection and to record it as the original
                    ' navigation value.
                    Dim previousValue = Me._tblTeacherContract
                    Me._tblTeacherContract = value
                    ' The fixup runs after the field is updated, so inside it
                    ' Me.tblTeacherContract already returns the new parent.
                    Me.FixuptblTeacherContract(previousValue)
                    ' Raises PropertyChanged without touching the tracker state. Any state change
                    ' comes from the fixup assigning TeacherContract when the key actually
                    ' differs.
                    Me.OnNavigationPropertyChanged("tblTeacherContract")
                End If
            End Set
        End Property

#End Region

#Region " Change Tracking "
        ''' <summary>
        ''' Every scalar change passes through here. State moves to Modified only from states other
        ''' than Added and Deleted, so an Added entity stays Added and a Deleted one stays Deleted.
        ''' The event is raised after the state update, so handlers already see the new state.
        ''' </summary>
        Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
            If (Me.ChangeTracker.State <> ObjectState.Added AndAlso Me.ChangeTracker.State <> ObjectState.Deleted) Then
                Me.ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' Navigation changes only notify. Any state change is left to the foreign-key setter that
        ''' the fixup calls.
        ''' </summary>
        Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' Declared Private but bound to INotifyPropertyChanged.PropertyChanged, so listeners
        ''' subscribe through the interface, as data binding does.
        ''' </summary>
        Private Event PropertyChanged As PropertyChangedEventHandler _
       Implements INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' NonSerialized keeps this field out of formatter-based serialization.
        ''' DataContractSerializer instead reads and writes the ChangeTracker property, which is a
        ''' DataMember.
        ''' </summary>
        <NonSerialized()>
        Private _changeTracker As ObjectChangeTracker
        <DataMember()>
        Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get
                ' Created on first access. DataContractSerializer does not run the constructor, so
                ' a deserialized instance starts with this field at Nothing, and the first read
                ' creates a tracker and wires the state-change handler.
                If (_changeTracker Is Nothing) Then
                    _changeTracker = New ObjectChangeTracker()
                    AddHandler _changeTracker.ObjectStateChanging,
                        AddressOf HandleObjectStateChanging
                End If
                Return _changeTracker
            End Get
            Set(value As ObjectChangeTracker)
                ' Replacing the tracker moves the handler: it is removed from the old tracker, so
                ' that one no longer clears this entity's navigation, and added to the new one.
                ' Assigning Nothing leaves no tracker until the next read of the getter creates a
                ' fresh one.
                If (_changeTracker IsNot Nothing) Then
                    RemoveHandler _changeTracker.ObjectStateChanging,
                        AddressOf HandleObjectStateChanging
                End If
                _changeTracker = value
                If (_changeTracker IsNot Nothing) Then
                    AddHandler _changeTracker.ObjectStateChanging,
                        AddressOf HandleObjectStateChanging
                End If
            End Set
        End Property

        ''' <summary>
        ''' When the tracker is about to enter Deleted, the navigation is cleared. That runs the
        ''' fixup, which removes this entity from its parent's tblTeacherContractYears collection.
        ''' </summary>
        Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
            If (e.NewState = ObjectState.Deleted) Then
                ClearNavigationProperties()
            End If
        End Sub

        ''' <summary>
        ''' Handler with the ObjectStateChanging signature, usable as a subscriber to another
        ''' object's tracker. When that sender is moving to Deleted, this entity is marked deleted
        ''' as well, so a deletion propagates down to it.
        ''' </summary>
        Friend Sub HandleCascadeDelete(sender As Object, e As ObjectStateChangingEventArgs)
            If (e.NewState = ObjectState.Deleted) Then
                Me.MarkAsDeleted()
            End If
        End Sub

        ''' <summary>
        ''' True only between the OnDeserializing and OnDeserialized callbacks. The TeacherContract
        ''' setter and FixuptblTeacherContract read it to skip relationship fixup while members are
        ''' restored one at a time.
        ''' </summary>
        Private _isDeserializing As Boolean
        Protected Property IsDeserializing() As Boolean
            Get
                Return Me._isDeserializing
            End Get
            Private Set(ByVal value As Boolean)
                Me._isDeserializing = value
            End Set
        End Property

        ''' <summary>
        ''' The serializer calls this before any member is set, so the flag is raised before the
        ''' property setters run.
        ''' </summary>
        <OnDeserializing>
        Public Sub OnDeserializingMethod(context As StreamingContext)
            Me.IsDeserializing = True
        End Sub

        ''' <summary>
        ''' Called after all members are set. The flag drops so later assignments run fixup
        ''' normally, and tracking is turned on, so a freshly deserialized or cloned entity records
        ''' changes from this point.
        ''' </summary>
        <OnDeserialized>
        Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
            Me.IsDeserializing = False
            Me.ChangeTracker.ChangeTrackingEnabled = True
        End Sub

#Region " Navigation Fixup "

        ''' <summary>
        ''' Clears the single navigation property through its setter rather than the field, so the
        ''' fixup still detaches this entity from the parent's collection.
        ''' </summary>
        Protected Overridable Sub ClearNavigationProperties()
            Me.tblTeacherContract = Nothing
        End Sub

        ''' <summary>
        ''' Keeps three things consistent after tblTeacherContract changes: the old and new parents'
        ''' collections, the TeacherContract foreign key, and the tracker's original navigation
        ''' value.
        ''' </summary>
        Private Sub FixuptblTeacherContract(ByVal previousValue As tblTeacherContract)
            ' During deserialization the serialized collections and keys are kept exactly as they
            ' arrive, and none of the steps below run.
            If (Me.IsDeserializing) Then
                Return
            End If

            ' Contains guards the Remove, so a previous parent that never listed this entity is
            ' left unchanged.
            If (previousValue IsNot Nothing AndAlso previousValue.tblTeacherContractYears.Contains(Me)) Then
                previousValue.tblTeacherContractYears.Remove(Me)
            End If

            If (Me.tblTeacherContract IsNot Nothing) Then
                ' Checked first, so the entity is not added a second time when the parent's
                ' collection already holds it.
                If (Not Me.tblTeacherContract.tblTeacherContractYears.Contains(Me)) Then
                    Me.tblTeacherContract.tblTeacherContractYears.Add(Me)
                End If

                ' Copies the parent's key into the foreign key. Because the parent now matches
                ' that value, the TeacherContract setter keeps the navigation instead of clearing
                ' it. Clearing the parent to Nothing skips this branch and leaves the foreign key
                ' as it was.
                Me.TeacherContract = Me.tblTeacherContract.TeacherContract
            End If

            ' Original navigation values are kept only while tracking is on.
            If (Me.ChangeTracker.ChangeTrackingEnabled) Then
                ' If the recorded original is the very instance now assigned, the change has been
                ' undone, so the entry is dropped. Example: parent A is replaced by B, and A is
                ' recorded. Setting A back finds A both recorded and current, so the entry is
                ' removed. Otherwise the previous parent is recorded.
                If (Me.ChangeTracker.OriginalValues.ContainsKey("tblTeacherContract")) AndAlso Me.ChangeTracker.OriginalValues("tblTeacherContract") Is Me.tblTeacherContract Then
                    Me.ChangeTracker.OriginalValues.Remove("tblTeacherContract")
                Else
                    Me.ChangeTracker.RecordOriginalValue("tblTeacherContract", previousValue)
                End If
                ' A newly attached parent that is not yet tracking is started through
                ' StartTracking, so changes made to it afterwards are tracked alongside this
                ' entity's.
                If (Me.tblTeacherContract IsNot Nothing AndAlso Not Me.tblTeacherContract.ChangeTracker.ChangeTrackingEnabled) Then
                    Me.tblTeacherContract.StartTracking()
                End If
            End If
        End Sub

#End Region

#End Region

    End Class
End Namespace
