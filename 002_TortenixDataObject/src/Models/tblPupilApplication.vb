' Holds one application record with its fees, discounts, payment and receipt details, plus
' seventeen links to related records, each kept both as a key property and as a navigation object.
' Every tracked setter hands the old value to an ObjectChangeTracker and raises PropertyChanged,
' which also moves an unchanged entity to Modified. Each foreign-key setter drops a loaded related
' object whose key no longer matches. Each navigation setter runs a Fixup routine that moves this
' entity between the related objects' collections, copies the related key into the foreign key and
' records the previous reference. Serialization callbacks switch the Fixup logic off while
' DataContractSerializer rebuilds the graph and turn tracking on afterwards, and Clone relies on
' that round trip.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports Tortenix.Manager.DataObject

Namespace Models

#Region "Model"

    ''' <summary>
    ''' IsReference:=True makes DataContractSerializer write each object once and refer back to it
    ''' after that. Because of this, the two-way links between this entity and its related objects'
    ''' collections serialize without looping. The KnownType list names the related types that can
    ''' appear in that graph.
    ''' </summary>
    <Serializable()>
    <DataContract(IsReference:=True)>
    <KnownType(GetType(tblActivityPlan))>
    <KnownType(GetType(tblAssessment))>
    <KnownType(GetType(tblCoachRoute))>
    <KnownType(GetType(tblCoachRouteStop))>
    <KnownType(GetType(tblDLInvoice))>
    <KnownType(GetType(tblPayslip))>
    <KnownType(GetType(tblPupilTuition))>
    <KnownType(GetType(tblResourceGroup))>
    <KnownType(GetType(tblSubsidy))>
    <KnownType(GetType(tblActivityRate))>
    <KnownType(GetType(tblContact))>
    <KnownType(GetType(tblTeacher))>
    <KnownType(GetType(tblPupil))>
    <KnownType(GetType(tblDebtor))>
    <KnownType(GetType(tblRemission))>
    <KnownType(GetType(tblSubject))>
    Public Class tblPupilApplication
        Implements IObjectWithChangeTracker, INotifyPropertyChanged

#End Region

        ''' <summary>
        ''' Every default goes through the public setters rather than the fields, so each one that
        ''' differs from the field's current value calls RecordOriginalValue and OnPropertyChanged
        ''' on the lazily created tracker. For example, ChequeNo = "" differs from the initial
        ''' Nothing and is recorded. CoachFee = 0D, InvoiceNo = 0, PrintReceipt = False and
        ''' CoachRoute = Nothing match the field defaults and make no call at all.
        ''' </summary>
        Public Sub New()
            ' The key setter throws when tracking is already enabled and the state is not Added,
            ' so this assignment succeeds only while the fresh tracker does not meet both
            ' conditions. Every new instance gets a different key from NewGuid.
            PupilApplication = System.Guid.NewGuid()
            ' Now keeps the time of day, while StartDate below uses Now.Date. A record created in
            ' the afternoon therefore gets an application date carrying that time and a start date
            ' at midnight of the same day.
            ApplicationDate = Now
            ChequeNo = ""
            CoachFee = 0D
            CoachRoute = Nothing
            CoachRouteStop = Nothing
            CustomerType = ""
            EnrolmentFee = 0D
            InvoiceID = Nothing
            InvoiceNo = 0
            MultiActivityAmt = 0D
            PaidWithApplication = 0D
            PayerTuitionRemission = Nothing
            PayerTuitionRemissionAmt = 0D
            PaymentNotes = ""
            PaymentType = 0
            PrintReceipt = False
            ReceiptID = Nothing
            ReceiptLineNo = 0
            ReceiptNo = 0
            ResourceGroup = Nothing
            SiblingDiscountAmt = 0D
            StartDate = Now.Date
            TuitionCost = 0D
            TuitionRemission = Nothing
            TuitionRemissionAmt = 0D
            TuitionSubsidy = Nothing
            TuitionSubsidyAmt = 0D
        End Sub

#Region "Scalar Properties"
        ''' <summary>
        ''' These summary fields are plain auto-properties. Setting them records no original value
        ''' and raises no PropertyChanged, so they never move the entity to Modified. As DataMembers
        ''' they still travel with Clone and any other DataContract serialization.
        ''' </summary>
        <DataMember()> Public Property PupilFirstName As String 'added here because it is part of the summary table
        <DataMember()> Public Property PupilLastName As String 'added here because it is part of the summary table
        <DataMember()> Public Property PayerTuitionRemissionDsc As String 'added here because it is part of the summary table
        <DataMember()> Public Property TuitionCalculationDsc As String 'added here because it is part of the summary table
        <DataMember()> Public Property TuitionBillingNarrative As String 'added here because it is part of the summary table
        <DataMember()> Public Property VenueName As String 'added here because it is part of the summary table
        <DataMember()> Public Property ActivityPlanDsc As String 'added here because it is part of the summary table

        ''' <summary>
        ''' Returns the PupilApplication key straight from its backing field, so it always equals
        ''' the property value, and a Clone reports the same key as its source.
        ''' </summary>
        Public Function EntityKey() As System.Guid Implements IObjectWithChangeTracker.EntityKey
            Return Me._pupilApplication
        End Function
        ''' <summary>
        ''' Returns a fixed label that is the same for every instance and does not depend on the key
        ''' or any field.
        ''' </summary>
        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey

            Return "Pupil Application"

        End Function
        ''' <summary>
        ''' Builds a new list on every call, so a caller can change the result without affecting
        ''' later calls. It holds 38 names: every property with a change-tracked setter except the
        ''' PupilApplication primary key. The summary fields and the navigation properties are left
        ''' out.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties

            Dim _boundProperties As New List(Of String)

            If True Then
                _boundProperties.Add("CustomerType")
                _boundProperties.Add("ResourceSource")
                _boundProperties.Add("ApplicationDate")
                _boundProperties.Add("StartDate")
                _boundProperties.Add("TuitionCost")
                _boundProperties.Add("PayerTuitionRemissionAmt")
                _boundProperties.Add("TuitionRemissionAmt")
                _boundProperties.Add("TuitionSubsidyAmt")
                _boundProperties.Add("SiblingDiscountAmt")
                _boundProperties.Add("EnrolmentFee")
                _boundProperties.Add("PaymentType")
                _boundProperties.Add("ChequeNo")
                _boundProperties.Add("PaymentNotes")
                _boundProperties.Add("PrintReceipt")
                _boundProperties.Add("PaidWithApplication")
                _boundProperties.Add("ReceiptLineNo")
                _boundProperties.Add("MultiActivityAmt")
                ' From here on the list carries the seventeen foreign-key names that
                ' GetParentEntityType can resolve. They are mixed with ReceiptNo, InvoiceNo,
                ' CoachFee and VATValue, for which that method returns Nothing.
                _boundProperties.Add("PupilID")
                _boundProperties.Add("CustomerContactID")
                _boundProperties.Add("Debtor")
                _boundProperties.Add("ActivityPlan")
                _boundProperties.Add("TeacherID")
                _boundProperties.Add("ResourceGroup")
                _boundProperties.Add("StartAssessment")
                _boundProperties.Add("TuitionActivityRate")
                _boundProperties.Add("PayerTuitionRemission")
                _boundProperties.Add("TuitionRemission")
                _boundProperties.Add("TuitionSubsidy")
                _boundProperties.Add("ReceiptNo")
                _boundProperties.Add("PupilTuitionID")
                _boundProperties.Add("Subject")
                _boundProperties.Add("InvoiceID")
                _boundProperties.Add("InvoiceNo")
                _boundProperties.Add("CoachRoute")
                _boundProperties.Add("CoachRouteStop")
                _boundProperties.Add("CoachFee")
                _boundProperties.Add("ReceiptID")
                _boundProperties.Add("VATValue")
            End If


            Return _boundProperties

        End Function

        ''' <summary>
        ''' Maps a foreign-key property name to the type of the record it points at. The name is
        ''' lowered before matching, so "TeacherID" and "teacherid" both give tblTeacher. A name
        ''' with no case, such as "CustomerType" or "tblPupil", returns Nothing, and passing Nothing
        ''' itself throws NullReferenceException at ToLower.
        ''' </summary>
        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType

            Select Case ForeignKeyPropertyName.ToLower

                Case Is = "activityplan"
                    Return GetType(tblActivityPlan)

                Case Is = "startassessment"
                    Return GetType(tblAssessment)

                Case Is = "coachroute"
                    Return GetType(tblCoachRoute)

                Case Is = "coachroutestop"
                    Return GetType(tblCoachRouteStop)

                ' InvoiceID and ReceiptID have no matching key name on their related types. The
                ' setters and Fixup routines compare and copy them against the related object's
                ' TransID.
                Case Is = "invoiceid"
                    Return GetType(tblDLInvoice)

                Case Is = "receiptid"
                    Return GetType(tblPayslip)

                Case Is = "pupiltuitionid"
                    Return GetType(tblPupilTuition)

                Case Is = "resourcegroup"
                    Return GetType(tblResourceGroup)

                Case Is = "tuitionsubsidy"
                    Return GetType(tblSubsidy)


                Case Is = "tuitionactivityrate"
                    Return GetType(tblActivityRate)

                Case Is = "customercontactid"
                    Return GetType(tblContact)

                Case Is = "teacherid"
                    Return GetType(tblTeacher)

                Case Is = "pupilid"
                    Return GetType(tblPupil)

                Case Is = "debtor"
                    Return GetType(tblDebtor)

                ' Both remission keys resolve to the same type. The navigation properties
                ' tblRemissionByPayerTuitionRemission and tblRemissionByTuitionRemission keep the
                ' two roles apart.
                Case Is = "payertuitionremission"
                    Return GetType(tblRemission)

                Case Is = "tuitionremission"
                    Return GetType(tblRemission)

                Case Is = "subject"
                    Return GetType(tblSubject)

                Case Else
                    Return Nothing

            End Select

        End Function

        ''' <summary>
        ''' Returns the constant tblPupilApplications. That is also the name of the collection
        ''' through which most related types in the Fixup routines hold this entity; tblRemission
        ''' instead uses two role-specific collections.
        ''' </summary>
        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName

            Return "tblPupilApplications"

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
        ''' Deep-copies the entity through a DataContractSerializer round trip in memory.
        ''' WriteObject serializes this entity with its DataMembers, including the tracker, any
        ''' loaded navigation objects and whatever those expose as DataMembers, and ReadObject
        ''' builds a new graph from that. The serialization callbacks run on the copy, so it comes
        ''' back with IsDeserializing False and tracking enabled.
        ''' </summary>
        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            Dim Serializer As New DataContractSerializer(GetType(tblPupilApplication))

            Using Stream As New IO.MemoryStream

                Serializer.WriteObject(Stream, Me)
                ' Rewinds the stream so ReadObject starts at the first byte written; left at the
                ' end, the reader would find no data to read.
                Stream.Position = 0

                Return CType(Serializer.ReadObject(Stream), tblPupilApplication)

            End Using
        End Function

        ''' <summary>
        ''' Primary key. Once tracking is enabled, a different value is refused with
        ''' InvalidOperationException unless the state is still Added; with tracking off, any value
        ''' is accepted. Unlike the other setters it records no original value, but
        ''' OnPropertyChanged still runs and can mark the entity Modified.
        ''' </summary>
        <DataMember()>
        Public Property PupilApplication() As System.Guid

            Get
                Return _pupilApplication
            End Get

            Set(value As System.Guid)

                If Not Object.Equals(_pupilApplication, value) Then

                    If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then

                        Throw New InvalidOperationException("The property 'PupilApplication' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If

                    _pupilApplication = value
                    OnPropertyChanged("PupilApplication")

                End If

            End Set

        End Property
        Private _pupilApplication As System.Guid


        ''' <summary>
        ''' This pattern is shared by the scalar setters that follow. An Object.Equals check makes
        ''' an unchanged assignment a no-op. The old value goes to the tracker before the field is
        ''' overwritten, so the tracker receives the pre-edit value and not the new one, and
        ''' notification comes last.
        ''' </summary>
        <DataMember()>
        Public Property CustomerType() As String
            Get
                Return _customerType
            End Get
            Set(value As String)
                ' Object.Equals treats two Nothing strings as equal but Nothing and "" as
                ' different, so switching between them counts as a change and is recorded.
                If Not Object.Equals(_customerType, value) Then

                    ChangeTracker.RecordOriginalValue("CustomerType", _customerType)
                    _customerType = value
                    OnPropertyChanged("CustomerType")

                End If
            End Set
        End Property
        Private _customerType As String


        ''' <summary>
        ''' The constructor does not assign ResourceSource, so it starts as Nothing, unlike the text
        ''' fields that start at "". A first assignment of "" is therefore recorded as a change.
        ''' </summary>
        <DataMember()>
        Public Property ResourceSource() As String
            Get
                Return _resourceSource
            End Get
            Set(value As String)
                If Not Object.Equals(_resourceSource, value) Then

                    ChangeTracker.RecordOriginalValue("ResourceSource", _resourceSource)
                    _resourceSource = value
                    OnPropertyChanged("ResourceSource")

                End If
            End Set
        End Property
        Private _resourceSource As String


        ''' <summary>
        ''' Nullable, unlike StartDate. Object.Equals on two empty Nullable(Of Date) values is True,
        ''' so clearing a date that is already empty does nothing.
        ''' </summary>
        <DataMember()>
        Public Property ApplicationDate() As Nullable(Of Date)
            Get
                Return _applicationDate
            End Get
            Set(value As Nullable(Of Date))
                If Not Object.Equals(_applicationDate, value) Then

                    ChangeTracker.RecordOriginalValue("ApplicationDate", _applicationDate)
                    _applicationDate = value
                    OnPropertyChanged("ApplicationDate")

                End If
            End Set
        End Property
        Private _applicationDate As Nullable(Of Date)

        ''' <summary>
        ''' The comparison includes the time of day. A value that differs from the stored one only
        ''' in hours therefore still counts as a change and records the old value.
        ''' </summary>
        <DataMember()>
        Public Property StartDate() As Date
            Get
                Return _startDate
            End Get
            Set(value As Date)
                If Not Object.Equals(_startDate, value) Then

                    ChangeTracker.RecordOriginalValue("StartDate", _startDate)
                    _startDate = value
                    OnPropertyChanged("StartDate")

                End If
            End Set
        End Property
        Private _startDate As Date

        ''' <summary>
        ''' Decimal equality is by value, so 10.0D and 10.00D compare equal here. Setting one over
        ''' the other records nothing, even though the stored scale differs.
        ''' </summary>
        <DataMember()>
        Public Property TuitionCost() As Decimal
            Get
                Return _tuitionCost
            End Get
            Set(value As Decimal)
                If Not Object.Equals(_tuitionCost, value) Then

                    ChangeTracker.RecordOriginalValue("TuitionCost", _tuitionCost)
                    _tuitionCost = value
                    OnPropertyChanged("TuitionCost")

                End If
            End Set
        End Property
        Private _tuitionCost As Decimal

        ''' <summary>
        ''' No setter in this class checks the amounts against each other or against zero.
        ''' TuitionCost, the remission, subsidy and sibling amounts and EnrolmentFee are stored
        ''' exactly as given.
        ''' </summary>
        <DataMember()>
        Public Property PayerTuitionRemissionAmt() As Decimal
            Get
                Return _payerTuitionRemissionAmt
            End Get
            Set(value As Decimal)
                If Not Object.Equals(_payerTuitionRemissionAmt, value) Then

                    ChangeTracker.RecordOriginalValue("PayerTuitionRemissionAmt", _payerTuitionRemissionAmt)
                    _payerTuitionRemissionAmt = value
                    OnPropertyChanged("PayerTuitionRemissionAmt")

                End If
            End Set
        End Property
        Private _payerTuitionRemissionAmt As Decimal

        <DataMember()>
        Public Property TuitionRemissionAmt() As Decimal
            Get
                Return _tuitionRemissionAmt
            End Get
            Set(value As Decimal)
                If Not Object.Equals(_tuitionRemissionAmt, value) Then

                    ChangeTracker.RecordOriginalValue("TuitionRemissionAmt", _tuitionRemissionAmt)
                    _tuitionRemissionAmt = value
                    OnPropertyChanged("TuitionRemissionAmt")

                End If
            End Set
        End Property
        Private _tuitionRemissionAmt As Decimal

        <DataMember()>
        Public Property TuitionSubsidyAmt() As Decimal
            Get
                Return _tuitionSubsidyAmt
            End Get
            Set(value As Decimal)
                If Not Object.Equals(_tuitionSubsidyAmt, value) Then

                    ChangeTracker.RecordOriginalValue("TuitionSubsidyAmt", _tuitionSubsidyAmt)
                    _tuitionSubsidyAmt = value
                    OnPropertyChanged("TuitionSubsidyAmt")

                End If
            End Set
        End Property
        Private _tuitionSubsidyAmt As Decimal

        <DataMember()>
        Public Property SiblingDiscountAmt() As Decimal
            Get
                Return _siblingDiscountAmt
            End Get
            Set(value As Decimal)
                If Not Object.Equals(_siblingDiscountAmt, value) Then

                    ChangeTracker.RecordOriginalValue("SiblingDiscountAmt", _siblingDiscountAmt)
                    _siblingDiscountAmt = value
                    OnPropertyChanged("SiblingDiscountAmt")

                End If
            End Set
        End Property
        Private _siblingDiscountAmt As Decimal

        <DataMember()>
        Public Property EnrolmentFee() As Decimal
            Get
                Return _enrolmentFee
            End Get
            Set(value As Decimal)
                If Not Object.Equals(_enrolmentFee, value) Then

                    ChangeTracker.RecordOriginalValue("EnrolmentFee", _enrolmentFee)
                    _enrolmentFee = value
                    OnPropertyChanged("EnrolmentFee")

                End If
            End Set
        End Property
        Private _enrolmentFee As Decimal

        ''' <summary>
        ''' A Short code with no range check. The constructor's 0 equals the field default, so no
        ''' original value is recorded at construction.
        ''' </summary>
        <DataMember()>
        Public Property PaymentType() As Short
            Get
                Return _paymentType
            End Get
            Set(value As Short)
                If Not Object.Equals(_paymentType, value) Then

                    ChangeTracker.RecordOriginalValue("PaymentType", _paymentType)
                    _paymentType = value
                    OnPropertyChanged("PaymentType")

                End If
            End Set
        End Property
        Private _paymentType As Short

        <DataMember()>
        Public Property ChequeNo() As String
            Get
                Return _chequeNo
            End Get
            Set(value As String)
                If Not Object.Equals(_chequeNo, value) Then

                    ChangeTracker.RecordOriginalValue("ChequeNo", _chequeNo)
                    _chequeNo = value
                    OnPropertyChanged("ChequeNo")

                End If
            End Set
        End Property
        Private _chequeNo As String

        <DataMember()>
        Public Property PaymentNotes() As String
            Get
                Return _paymentNotes
            End Get
            Set(value As String)
                If Not Object.Equals(_paymentNotes, value) Then

                    ChangeTracker.RecordOriginalValue("PaymentNotes", _paymentNotes)
                    _paymentNotes = value
                    OnPropertyChanged("PaymentNotes")

                End If
            End Set
        End Property
        Private _paymentNotes As String

        ''' <summary>
        ''' Both values are boxed for Object.Equals, so only a real flip between True and False
        ''' reaches the tracker.
        ''' </summary>
        <DataMember()>
        Public Property PrintReceipt() As Boolean
            Get
                Return _printReceipt
            End Get
            Set(value As Boolean)
                If Not Object.Equals(_printReceipt, value) Then

                    ChangeTracker.RecordOriginalValue("PrintReceipt", _printReceipt)
                    _printReceipt = value
                    OnPropertyChanged("PrintReceipt")

                End If
            End Set
        End Property
        Private _printReceipt As Boolean

        ''' <summary>
        ''' Stored as given. Nothing in the setter ties it to the fee fields, ReceiptNo or
        ''' ReceiptLineNo.
        ''' </summary>
        <DataMember()>
        Public Property PaidWithApplication() As Decimal
            Get
                Return _paidWithApplication
            End Get
            Set(value As Decimal)
                If Not Object.Equals(_paidWithApplication, value) Then

                    ChangeTracker.RecordOriginalValue("PaidWithApplication", _paidWithApplication)
                    _paidWithApplication = value
                    OnPropertyChanged("PaidWithApplication")

                End If
            End Set
        End Property
        Private _paidWithApplication As Decimal

        ''' <summary>
        ''' Short limits the value to the range −32768 to 32767. The setter adds no further bound.
        ''' </summary>
        <DataMember()>
        Public Property ReceiptLineNo() As Short
            Get
                Return _receiptLineNo
            End Get
            Set(value As Short)
                If Not Object.Equals(_receiptLineNo, value) Then

                    ChangeTracker.RecordOriginalValue("ReceiptLineNo", _receiptLineNo)
                    _receiptLineNo = value
                    OnPropertyChanged("ReceiptLineNo")

                End If
            End Set
        End Property
        Private _receiptLineNo As Short

        <DataMember()>
        Public Property MultiActivityAmt() As Decimal
            Get
                Return _multiActivityAmt
            End Get
            Set(value As Decimal)
                If Not Object.Equals(_multiActivityAmt, value) Then

                    ChangeTracker.RecordOriginalValue("MultiActivityAmt", _multiActivityAmt)
                    _multiActivityAmt = value
                    OnPropertyChanged("MultiActivityAmt")

                End If
            End Set
        End Property
        Private _multiActivityAmt As Decimal


#End Region


#Region "Complex Properties"

        ''' <summary>
        ''' This pattern is shared by the foreign-key setters. After the old key is recorded, a
        ''' loaded tblPupil whose PupilID differs from the new value is dropped, so the key and the
        ''' reference cannot point at different records. The check is skipped while deserializing,
        ''' because keys and references are restored one at a time and the reference read from the
        ''' stream must be kept. The new key is written only after that clearing.
        ''' </summary>
        <DataMember()>
        Public Property PupilID() As System.Guid
            Get
                Return _pupilID
            End Get
            Set(value As System.Guid)
                If Not Object.Equals(_pupilID, value) Then

                    ChangeTracker.RecordOriginalValue("PupilID", _pupilID)
                    If Not IsDeserializing Then
                        If tblPupil IsNot Nothing AndAlso Not Object.Equals(tblPupil.PupilID, value) Then
                            ' Setting tblPupil to Nothing runs FixuptblPupil, which takes this
                            ' entity out of that pupil's tblPupilApplications. PupilID is a
                            ' non-nullable Guid, so that Fixup leaves the key alone and the new
                            ' value is stored next.
                            tblPupil = Nothing
                        End If
                    End If
                    _pupilID = value
                    OnPropertyChanged("PupilID")

                End If
            End Set
        End Property
        Private _pupilID As System.Guid


        ''' <summary>
        ''' The related object's key property is ContactID, so the comparison maps CustomerContactID
        ''' onto that name.
        ''' </summary>
        <DataMember()>
        Public Property CustomerContactID() As System.Guid
            Get
                Return _customerContactID
            End Get
            Set(value As System.Guid)
                If Not Object.Equals(_customerContactID, value) Then

                    ChangeTracker.RecordOriginalValue("CustomerContactID", _customerContactID)
                    If Not IsDeserializing Then
                        If tblContact IsNot Nothing AndAlso Not Object.Equals(tblContact.ContactID, value) Then
                            tblContact = Nothing
                        End If
                    End If
                    _customerContactID = value
                    OnPropertyChanged("CustomerContactID")

                End If
            End Set
        End Property
        Private _customerContactID As System.Guid

        <DataMember()>
        Public Property Debtor() As System.Guid
            Get
                Return _debtor
            End Get
            Set(value As System.Guid)
                If Not Object.Equals(_debtor, value) Then

                    ChangeTracker.RecordOriginalValue("Debtor", _debtor)
                    If Not IsDeserializing Then
                        If tblDebtor IsNot Nothing AndAlso Not Object.Equals(tblDebtor.Debtor, value) Then
                            tblDebtor = Nothing
                        End If
                    End If
                    _debtor = value
                    OnPropertyChanged("Debtor")

                End If
            End Set
        End Property
        Private _debtor As System.Guid

        ''' <summary>
        ''' ActivityPlan holds the key and tblActivityPlan holds the object. This setter aligns key
        ''' to reference by dropping a mismatched object, while FixuptblActivityPlan aligns
        ''' reference to key by copying the plan's ActivityPlan value.
        ''' </summary>
        <DataMember()>
        Public Property ActivityPlan() As System.Guid
            Get
                Return _activityPlan
            End Get
            Set(value As System.Guid)
                If Not Object.Equals(_activityPlan, value) Then

                    ChangeTracker.RecordOriginalValue("ActivityPlan", _activityPlan)
                    If Not IsDeserializing Then
                        If tblActivityPlan IsNot Nothing AndAlso Not Object.Equals(tblActivityPlan.ActivityPlan, value) Then
                            tblActivityPlan = Nothing
                        End If
                    End If
                    _activityPlan = value
                    OnPropertyChanged("ActivityPlan")

                End If
            End Set
        End Property
        Private _activityPlan As System.Guid

        <DataMember()>
        Public Property TeacherID() As Nullable(Of System.Guid)
            Get
                Return _teacherID
            End Get
            Set(value As Nullable(Of System.Guid))
                If Not Object.Equals(_teacherID, value) Then

                    ChangeTracker.RecordOriginalValue("TeacherID", _teacherID)
                    If Not IsDeserializing Then
                        ' Worked trace for a nullable key: TeacherID goes from A to B while a
                        ' tblTeacher with key A is loaded. A is recorded, the reference is
                        ' cleared, and FixuptblTeacher sets TeacherID to Nothing, re-entering this
                        ' setter, which records A again and stores Nothing. Control then returns
                        ' here and stores B. The result is key B with no reference, and
                        ' PropertyChanged fires twice for TeacherID and once for tblTeacher.
                        If tblTeacher IsNot Nothing AndAlso Not Object.Equals(tblTeacher.TeacherID, value) Then
                            tblTeacher = Nothing
                        End If
                    End If
                    _teacherID = value
                    OnPropertyChanged("TeacherID")

                End If
            End Set
        End Property
        Private _teacherID As Nullable(Of System.Guid)

        <DataMember()>
        Public Property ResourceGroup() As Nullable(Of System.Guid)
            Get
                Return _resourceGroup
            End Get
            Set(value As Nullable(Of System.Guid))
                If Not Object.Equals(_resourceGroup, value) Then

                    ChangeTracker.RecordOriginalValue("ResourceGroup", _resourceGroup)
                    If Not IsDeserializing Then
                        If tblResourceGroup IsNot Nothing AndAlso Not Object.Equals(tblResourceGroup.ResourceGroup, value) Then
                            tblResourceGroup = Nothing
                        End If
                    End If
                    _resourceGroup = value
                    OnPropertyChanged("ResourceGroup")

                End If
            End Set
        End Property
        Private _resourceGroup As Nullable(Of System.Guid)

        ''' <summary>
        ''' The related assessment exposes its key as Assessment, which is compared with
        ''' StartAssessment here.
        ''' </summary>
        <DataMember()>
        Public Property StartAssessment() As System.Guid
            Get
                Return _startAssessment
            End Get
            Set(value As System.Guid)
                If Not Object.Equals(_startAssessment, value) Then

                    ChangeTracker.RecordOriginalValue("StartAssessment", _startAssessment)
                    If Not IsDeserializing Then
                        If tblAssessment IsNot Nothing AndAlso Not Object.Equals(tblAssessment.Assessment, value) Then
                            tblAssessment = Nothing
                        End If
                    End If
                    _startAssessment = value
                    OnPropertyChanged("StartAssessment")

                End If
            End Set
        End Property
        Private _startAssessment As System.Guid

        ''' <summary>
        ''' The related rate exposes its key as ActivityRate, which is compared with
        ''' TuitionActivityRate.
        ''' </summary>
        <DataMember()>
        Public Property TuitionActivityRate() As System.Guid
            Get
                Return _tuitionActivityRate
            End Get
            Set(value As System.Guid)
                If Not Object.Equals(_tuitionActivityRate, value) Then

                    ChangeTracker.RecordOriginalValue("TuitionActivityRate", _tuitionActivityRate)
                    If Not IsDeserializing Then
                        If tblActivityRate IsNot Nothing AndAlso Not Object.Equals(tblActivityRate.ActivityRate, value) Then
                            tblActivityRate = Nothing
                        End If
                    End If
                    _tuitionActivityRate = value
                    OnPropertyChanged("TuitionActivityRate")

                End If
            End Set
        End Property
        Private _tuitionActivityRate As System.Guid

        ''' <summary>
        ''' Pairs only with tblRemissionByPayerTuitionRemission, while TuitionRemission below pairs
        ''' with tblRemissionByTuitionRemission. The same tblRemission object can fill both roles,
        ''' and changing one key never clears the other role's reference.
        ''' </summary>
        <DataMember()>
        Public Property PayerTuitionRemission() As Nullable(Of System.Guid)
            Get
                Return _payerTuitionRemission
            End Get
            Set(value As Nullable(Of System.Guid))
                If Not Object.Equals(_payerTuitionRemission, value) Then

                    ChangeTracker.RecordOriginalValue("PayerTuitionRemission", _payerTuitionRemission)
                    If Not IsDeserializing Then
                        If tblRemissionByPayerTuitionRemission IsNot Nothing AndAlso Not Object.Equals(tblRemissionByPayerTuitionRemission.Remission, value) Then
                            tblRemissionByPayerTuitionRemission = Nothing
                        End If
                    End If
                    _payerTuitionRemission = value
                    OnPropertyChanged("PayerTuitionRemission")

                End If
            End Set
        End Property
        Private _payerTuitionRemission As Nullable(Of System.Guid)

        <DataMember()>
        Public Property TuitionRemission() As Nullable(Of System.Guid)
            Get
                Return _tuitionRemission
            End Get
            Set(value As Nullable(Of System.Guid))
                If Not Object.Equals(_tuitionRemission, value) Then

                    ChangeTracker.RecordOriginalValue("TuitionRemission", _tuitionRemission)
                    If Not IsDeserializing Then
                        If tblRemissionByTuitionRemission IsNot Nothing AndAlso Not Object.Equals(tblRemissionByTuitionRemission.Remission, value) Then
                            tblRemissionByTuitionRemission = Nothing
                        End If
                    End If
                    _tuitionRemission = value
                    OnPropertyChanged("TuitionRemission")

                End If
            End Set
        End Property
        Private _tuitionRemission As Nullable(Of System.Guid)

        <DataMember()>
        Public Property TuitionSubsidy() As Nullable(Of System.Guid)
            Get
                Return _tuitionSubsidy
            End Get
            Set(value As Nullable(Of System.Guid))
                If Not Object.Equals(_tuitionSubsidy, value) Then

                    ChangeTracker.RecordOriginalValue("TuitionSubsidy", _tuitionSubsidy)
                    If Not IsDeserializing Then
                        If tblSubsidy IsNot Nothing AndAlso Not Object.Equals(tblSubsidy.Subsidy, value) Then
                            tblSubsidy = Nothing
                        End If
                    End If
                    _tuitionSubsidy = value
                    OnPropertyChanged("TuitionSubsidy")

                End If
            End Set
        End Property
        Private _tuitionSubsidy As Nullable(Of System.Guid)

        ''' <summary>
        ''' Sits among the key properties but has no navigation partner, so it behaves like the
        ''' plain scalar setters. The same holds for InvoiceNo, CoachFee and VATValue.
        ''' </summary>
        <DataMember()>
        Public Property ReceiptNo() As Integer
            Get
                Return _receiptNo
            End Get
            Set(value As Integer)
                If Not Object.Equals(_receiptNo, value) Then

                    ChangeTracker.RecordOriginalValue("ReceiptNo", _receiptNo)
                    _receiptNo = value
                    OnPropertyChanged("ReceiptNo")

                End If
            End Set
        End Property
        Private _receiptNo As Integer

        <DataMember()>
        Public Property PupilTuitionID() As Nullable(Of System.Guid)
            Get
                Return _pupilTuitionID
            End Get
            Set(value As Nullable(Of System.Guid))
                If Not Object.Equals(_pupilTuitionID, value) Then

                    ChangeTracker.RecordOriginalValue("PupilTuitionID", _pupilTuitionID)
                    If Not IsDeserializing Then
                        If tblPupilTuition IsNot Nothing AndAlso Not Object.Equals(tblPupilTuition.PupilTuitionID, value) Then
                            tblPupilTuition = Nothing
                        End If
                    End If
                    _pupilTuitionID = value
                    OnPropertyChanged("PupilTuitionID")

                End If
            End Set
        End Property
        Private _pupilTuitionID As Nullable(Of System.Guid)

        <DataMember()>
        Public Property Subject() As System.Guid
            Get
                Return _subject
            End Get
            Set(value As System.Guid)
                If Not Object.Equals(_subject, value) Then

                    ChangeTracker.RecordOriginalValue("Subject", _subject)
                    If Not IsDeserializing Then
                        If tblSubject IsNot Nothing AndAlso Not Object.Equals(tblSubject.Subject, value) Then
                            tblSubject = Nothing
                        End If
                    End If
                    _subject = value
                    OnPropertyChanged("Subject")

                End If
            End Set
        End Property
        Private _subject As System.Guid

        ''' <summary>
        ''' Compared with tblDLInvoice.TransID; InvoiceNo is a separate field that this setter
        ''' leaves as it is.
        ''' </summary>
        <DataMember()>
        Public Property InvoiceID() As Nullable(Of System.Guid)
            Get
                Return _invoiceID
            End Get
            Set(value As Nullable(Of System.Guid))
                If Not Object.Equals(_invoiceID, value) Then

                    ChangeTracker.RecordOriginalValue("InvoiceID", _invoiceID)
                    If Not IsDeserializing Then
                        If tblDLInvoice IsNot Nothing AndAlso Not Object.Equals(tblDLInvoice.TransID, value) Then
                            tblDLInvoice = Nothing
                        End If
                    End If
                    _invoiceID = value
                    OnPropertyChanged("InvoiceID")

                End If
            End Set
        End Property
        Private _invoiceID As Nullable(Of System.Guid)

        <DataMember()>
        Public Property InvoiceNo() As Integer
            Get
                Return _invoiceNo
            End Get
            Set(value As Integer)
                If Not Object.Equals(_invoiceNo, value) Then

                    ChangeTracker.RecordOriginalValue("InvoiceNo", _invoiceNo)
                    _invoiceNo = value
                    OnPropertyChanged("InvoiceNo")

                End If
            End Set
        End Property
        Private _invoiceNo As Integer

        <DataMember()>
        Public Property CoachRoute() As Nullable(Of System.Guid)
            Get
                Return _coachRoute
            End Get
            Set(value As Nullable(Of System.Guid))
                If Not Object.Equals(_coachRoute, value) Then

                    ChangeTracker.RecordOriginalValue("CoachRoute", _coachRoute)
                    If Not IsDeserializing Then
                        If tblCoachRoute IsNot Nothing AndAlso Not Object.Equals(tblCoachRoute.CoachRoute, value) Then
                            tblCoachRoute = Nothing
                        End If
                    End If
                    _coachRoute = value
                    OnPropertyChanged("CoachRoute")

                End If
            End Set
        End Property
        Private _coachRoute As Nullable(Of System.Guid)

        <DataMember()>
        Public Property CoachRouteStop() As Nullable(Of System.Guid)
            Get
                Return _coachRouteStop
            End Get
            Set(value As Nullable(Of System.Guid))
                If Not Object.Equals(_coachRouteStop, value) Then

                    ChangeTracker.RecordOriginalValue("CoachRouteStop", _coachRouteStop)
                    If Not IsDeserializing Then
                        If tblCoachRouteStop IsNot Nothing AndAlso Not Object.Equals(tblCoachRouteStop.CoachRouteStop, value) Then
                            tblCoachRouteStop = Nothing
                        End If
                    End If
                    _coachRouteStop = value
                    OnPropertyChanged("CoachRouteStop")

                End If
            End Set
        End Property
        Private _coachRouteStop As Nullable(Of System.Guid)

        <DataMember()>
        Public Property CoachFee() As Decimal
            Get
                Return _coachFee
            End Get
            Set(value As Decimal)
                If Not Object.Equals(_coachFee, value) Then

                    ChangeTracker.RecordOriginalValue("CoachFee", _coachFee)
                    _coachFee = value
                    OnPropertyChanged("CoachFee")

                End If
            End Set
        End Property
        Private _coachFee As Decimal

        ''' <summary>
        ''' Compared with tblPayslip.TransID; ReceiptNo and ReceiptLineNo are left unchanged.
        ''' </summary>
        <DataMember()>
        Public Property ReceiptID() As Nullable(Of System.Guid)
            Get
                Return _receiptID
            End Get
            Set(value As Nullable(Of System.Guid))
                If Not Object.Equals(_receiptID, value) Then

                    ChangeTracker.RecordOriginalValue("ReceiptID", _receiptID)
                    If Not IsDeserializing Then
                        If tblPayslip IsNot Nothing AndAlso Not Object.Equals(tblPayslip.TransID, value) Then
                            tblPayslip = Nothing
                        End If
                    End If
                    _receiptID = value
                    OnPropertyChanged("ReceiptID")

                End If
            End Set
        End Property
        Private _receiptID As Nullable(Of System.Guid)

        ''' <summary>
        ''' The constructor does not assign VATValue, so a new instance starts at the Decimal
        ''' default 0 with no original value recorded.
        ''' </summary>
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


#End Region


#Region "Navigation Properties"

        ''' <summary>
        ''' This pattern is shared by the navigation setters. Reference equality decides whether
        ''' anything changed, so assigning a different instance that carries the same key still runs
        ''' the Fixup. The new object is stored first so the Fixup reads it from the property, and
        ''' the old one is passed in for unlinking. OnNavigationPropertyChanged changes no state;
        ''' the entity becomes Modified only through the key assignment made inside the Fixup.
        ''' </summary>
        <DataMember()>
        Public Property tblActivityPlan() As tblActivityPlan
            Get
                Return _tblActivityPlan
            End Get
            Set(value As tblActivityPlan)
                If Not Object.ReferenceEquals(_tblActivityPlan, value) Then
                    Dim previousValue As tblActivityPlan = _tblActivityPlan
                    _tblActivityPlan = value
                    FixuptblActivityPlan(previousValue)
                    OnNavigationPropertyChanged("tblActivityPlan")

                End If
            End Set
        End Property
        Private _tblActivityPlan As tblActivityPlan

        <DataMember()>
        Public Property tblAssessment() As tblAssessment
            Get
                Return _tblAssessment
            End Get
            Set(value As tblAssessment)
                If Not Object.ReferenceEquals(_tblAssessment, value) Then
                    Dim previousValue As tblAssessment = _tblAssessment
                    _tblAssessment = value
                    FixuptblAssessment(previousValue)
                    OnNavigationPropertyChanged("tblAssessment")

                End If
            End Set
        End Property
        Private _tblAssessment As tblAssessment

        <DataMember()>
        Public Property tblCoachRoute() As tblCoachRoute
            Get
                Return _tblCoachRoute
            End Get
            Set(value As tblCoachRoute)
                If Not Object.ReferenceEquals(_tblCoachRoute, value) Then
                    Dim previousValue As tblCoachRoute = _tblCoachRoute
                    _tblCoachRoute = value
                    FixuptblCoachRoute(previousValue)
                    OnNavigationPropertyChanged("tblCoachRoute")

                End If
            End Set
        End Property
        Private _tblCoachRoute As tblCoachRoute

        <DataMember()>
        Public Property tblCoachRouteStop() As tblCoachRouteStop
            Get
                Return _tblCoachRouteStop
            End Get
            Set(value As tblCoachRouteStop)
                If Not Object.ReferenceEquals(_tblCoachRouteStop, value) Then
                    Dim previousValue As tblCoachRouteStop = _tblCoachRouteStop
                    _tblCoachRouteStop = value
                    FixuptblCoachRouteStop(previousValue)
                    OnNavigationPropertyChanged("tblCoachRouteStop")

                End If
            End Set
        End Property
        Private _tblCoachRouteStop As tblCoachRouteStop

        <DataMember()>
        Public Property tblDLInvoice() As tblDLInvoice
            Get
                Return _tblDLInvoice
            End Get
            Set(value As tblDLInvoice)
                If Not Object.ReferenceEquals(_tblDLInvoice, value) Then
                    Dim previousValue As tblDLInvoice = _tblDLInvoice
                    _tblDLInvoice = value
                    FixuptblDLInvoice(previousValue)
                    OnNavigationPropertyChanged("tblDLInvoice")

                End If
            End Set
        End Property
        Private _tblDLInvoice As tblDLInvoice

        <DataMember()>
        Public Property tblPayslip() As tblPayslip
            Get
                Return _tblPayslip
            End Get
            Set(value As tblPayslip)
                If Not Object.ReferenceEquals(_tblPayslip, value) Then
                    Dim previousValue As tblPayslip = _tblPayslip
                    _tblPayslip = value
                    FixuptblPayslip(previousValue)
                    OnNavigationPropertyChanged("tblPayslip")

                End If
            End Set
        End Property
        Private _tblPayslip As tblPayslip

        <DataMember()>
        Public Property tblPupilTuition() As tblPupilTuition
            Get
                Return _tblPupilTuition
            End Get
            Set(value As tblPupilTuition)
                If Not Object.ReferenceEquals(_tblPupilTuition, value) Then
                    Dim previousValue As tblPupilTuition = _tblPupilTuition
                    _tblPupilTuition = value
                    FixuptblPupilTuition(previousValue)
                    OnNavigationPropertyChanged("tblPupilTuition")

                End If
            End Set
        End Property
        Private _tblPupilTuition As tblPupilTuition

        <DataMember()>
        Public Property tblResourceGroup() As tblResourceGroup
            Get
                Return _tblResourceGroup
            End Get
            Set(value As tblResourceGroup)
                If Not Object.ReferenceEquals(_tblResourceGroup, value) Then
                    Dim previousValue As tblResourceGroup = _tblResourceGroup
                    _tblResourceGroup = value
                    FixuptblResourceGroup(previousValue)
                    OnNavigationPropertyChanged("tblResourceGroup")

                End If
            End Set
        End Property
        Private _tblResourceGroup As tblResourceGroup

        <DataMember()>
        Public Property tblSubsidy() As tblSubsidy
            Get
                Return _tblSubsidy
            End Get
            Set(value As tblSubsidy)
                If Not Object.ReferenceEquals(_tblSubsidy, value) Then
                    Dim previousValue As tblSubsidy = _tblSubsidy
                    _tblSubsidy = value
                    FixuptblSubsidy(previousValue)
                    OnNavigationPropertyChanged("tblSubsidy")

                End If
            End Set
        End Property
        Private _tblSubsidy As tblSubsidy


        <DataMember()>
        Public Property tblActivityRate() As tblActivityRate
            Get
                Return _tblActivityRate
            End Get
            Set(value As tblActivityRate)
                If Not Object.ReferenceEquals(_tblActivityRate, value) Then
                    Dim previousValue As tblActivityRate = _tblActivityRate
                    _tblActivityRate = value
                    FixuptblActivityRate(previousValue)
                    OnNavigationPropertyChanged("tblActivityRate")

                End If
            End Set
        End Property
        Private _tblActivityRate As tblActivityRate

        <DataMember()>
        Public Property tblContact() As tblContact
            Get
                Return _tblContact
            End Get
            Set(value As tblContact)
                If Not Object.ReferenceEquals(_tblContact, value) Then
                    Dim previousValue As tblContact = _tblContact
                    _tblContact = value
                    FixuptblContact(previousValue)
                    OnNavigationPropertyChanged("tblContact")

                End If
            End Set
        End Property
        Private _tblContact As tblContact

        <DataMember()>
        Public Property tblTeacher() As tblTeacher
            Get
                Return _tblTeacher
            End Get
            Set(value As tblTeacher)
                If Not Object.ReferenceEquals(_tblTeacher, value) Then
                    Dim previousValue As tblTeacher = _tblTeacher
                    _tblTeacher = value
                    FixuptblTeacher(previousValue)
                    OnNavigationPropertyChanged("tblTeacher")

                End If
            End Set
        End Property
        Private _tblTeacher As tblTeacher

        <DataMember()>
        Public Property tblPupil() As tblPupil
            Get
                Return _tblPupil
            End Get
            Set(value As tblPupil)
                If Not Object.ReferenceEquals(_tblPupil, value) Then
                    Dim previousValue As tblPupil = _tblPupil
                    _tblPupil = value
                    FixuptblPupil(previousValue)
                    OnNavigationPropertyChanged("tblPupil")

                End If
            End Set
        End Property
        Private _tblPupil As tblPupil

        <DataMember()>
        Public Property tblDebtor() As tblDebtor
            Get
                Return _tblDebtor
            End Get
            Set(value As tblDebtor)
                If Not Object.ReferenceEquals(_tblDebtor, value) Then
                    Dim previousValue As tblDebtor = _tblDebtor
                    _tblDebtor = value
                    FixuptblDebtor(previousValue)
                    OnNavigationPropertyChanged("tblDebtor")

                End If
            End Set
        End Property
        Private _tblDebtor As tblDebtor

        ''' <summary>
        ''' Passing the old remission lets FixuptblRemissionByPayerTuitionRemission take this entity
        ''' out of that remission's payer-role collection only. Any tuition-role link to the same
        ''' object is left intact.
        ''' </summary>
        <DataMember()>
        Public Property tblRemissionByPayerTuitionRemission() As tblRemission
            Get
                Return _tblRemissionByPayerTuitionRemission
            End Get
            Set(value As tblRemission)
                If Not Object.ReferenceEquals(_tblRemissionByPayerTuitionRemission, value) Then
                    Dim previousValue As tblRemission = _tblRemissionByPayerTuitionRemission
                    _tblRemissionByPayerTuitionRemission = value
                    FixuptblRemissionByPayerTuitionRemission(previousValue)
                    OnNavigationPropertyChanged("tblRemissionByPayerTuitionRemission")

                End If
            End Set
        End Property
        Private _tblRemissionByPayerTuitionRemission As tblRemission

        <DataMember()>
        Public Property tblRemissionByTuitionRemission() As tblRemission

            Get
                Return _tblRemissionByTuitionRemission

            End Get

            Set(ByVal value As tblRemission)

                ' This mirrors the payer-role setter, but the Fixup it calls works on the
                ' tuition-role collection and writes TuitionRemission instead.
                If Not Object.ReferenceEquals(_tblRemissionByTuitionRemission, value) Then

                    Dim previousValue As tblRemission = _tblRemissionByTuitionRemission
                    _tblRemissionByTuitionRemission = value
                    FixuptblRemissionByTuitionRemission(previousValue)
                    OnNavigationPropertyChanged("tblRemissionByTuitionRemission")
                End If

            End Set

        End Property

        Private _tblRemissionByTuitionRemission As tblRemission

        <DataMember()>
        Public Property tblSubject() As tblSubject
            Get
                Return _tblSubject
            End Get
            Set(value As tblSubject)
                If Not Object.ReferenceEquals(_tblSubject, value) Then
                    Dim previousValue As tblSubject = _tblSubject
                    _tblSubject = value
                    FixuptblSubject(previousValue)
                    OnNavigationPropertyChanged("tblSubject")

                End If
            End Set
        End Property
        Private _tblSubject As tblSubject


        ''' <summary>
        ''' Promotes the tracker state to Modified on any tracked scalar or key change, but keeps
        ''' Added and Deleted, so an inserted record stays an insert and a deleted one stays a
        ''' delete. The state is updated even when ChangeTrackingEnabled is False. The event is
        ''' raised after the update, so handlers already see the new state.
        ''' </summary>
        Protected Overridable Sub OnPropertyChanged(propertyName As String)

            If (ChangeTracker.State <> ObjectState.Added) AndAlso (ChangeTracker.State <> ObjectState.Deleted) Then
                ChangeTracker.State = ObjectState.Modified
            End If

            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))

        End Sub

        ''' <summary>
        ''' Raises the event without touching the state. The state change for a new reference comes
        ''' from the key property that the matching Fixup assigns.
        ''' </summary>
        Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)

            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))

        End Sub

        ''' <summary>
        ''' Declared Private but bound to INotifyPropertyChanged.PropertyChanged, so listeners can
        ''' attach only through a reference typed as that interface.
        ''' </summary>
        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

#End Region

#Region "ChangeTracking"

        ''' <summary>
        ''' Every tracked setter, OnPropertyChanged and every Fixup read this property. Because the
        ''' getter never returns Nothing, none of them needs its own null check.
        ''' </summary>
        <DataMember()>
        Public Property ChangeTracker As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker

            Get

                ' Creates the tracker on first use and attaches the state-changing handler at the
                ' same moment. A tracker created this way therefore reports deletions to
                ' HandleObjectStateChanging just like one assigned through the setter.
                If _changeTracker Is Nothing Then
                    _changeTracker = New ObjectChangeTracker()
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If

                Return _changeTracker
            End Get
            Set(value As ObjectChangeTracker)
                ' Detaches the handler from the tracker being replaced, so only the current
                ' tracker's state changes reach this entity. Assigning Nothing leaves the field
                ' empty until the next read creates a fresh tracker.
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
        ''' NonSerialized affects field-based formatters only. DataContractSerializer reads and
        ''' writes the tracker through the DataMember property above, whose setter re-attaches the
        ''' handler.
        ''' </summary>
        <NonSerialized()>
        Private _changeTracker As ObjectChangeTracker

        ''' <summary>
        ''' When the tracker announces a move to Deleted, every navigation property is set to
        ''' Nothing. For each reference that was loaded, its Fixup removes this entity from the
        ''' related collection and, for nullable keys, empties the key. Non-nullable keys such as
        ''' PupilID and Subject keep their last values.
        ''' </summary>
        Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
            If e.NewState = ObjectState.Deleted Then
                ClearNavigationProperties()
            End If
        End Sub

#End Region

#Region "Private Methods"

        ''' <summary>
        ''' Set only by the two serialization callbacks below. While it is True, every Fixup returns
        ''' at once and the key setters keep their references.
        ''' </summary>
        Protected Property IsDeserializing As Boolean
            Get
                Return _isDeserializing
            End Get
            Private Set(value As Boolean)
                _isDeserializing = value
            End Set
        End Property
        Private _isDeserializing As Boolean

        ''' <summary>
        ''' Called before any member of this object is read, so the flag is already up when the
        ''' serializer calls the first setter.
        ''' </summary>
        <OnDeserializing()>
        Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
            IsDeserializing = True
        End Sub

        ''' <summary>
        ''' Called after all members are restored. It drops the flag and turns tracking on, so from
        ''' then on key changes are checked and original values are recorded as for any tracked
        ''' entity; a Clone is in this state when returned.
        ''' </summary>
        <OnDeserialized>
        Public Sub OnDeserializedMethod(context As StreamingContext)
            IsDeserializing = False
            ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        ''' <summary>
        ''' Works through the public navigation setters rather than the fields so that each Fixup
        ''' runs and unlinks this entity from the related side. A reference that is already Nothing
        ''' is skipped by its setter's equality check, and Overridable lets a derived class clear
        ''' further references.
        ''' </summary>
        Protected Overridable Sub ClearNavigationProperties()
            tblActivityPlan = Nothing
            tblAssessment = Nothing
            tblCoachRoute = Nothing
            tblCoachRouteStop = Nothing
            tblDLInvoice = Nothing
            tblPayslip = Nothing
            tblPupilTuition = Nothing
            tblResourceGroup = Nothing
            tblSubsidy = Nothing
            tblActivityRate = Nothing
            tblContact = Nothing
            tblTeacher = Nothing
            tblPupil = Nothing
            tblDebtor = Nothing
            tblRemissionByPayerTuitionRemission = Nothing
            tblRemissionByTuitionRemission = Nothing
            tblSubject = Nothing
        End Sub

        ''' <summary>
        ''' Keeps both sides of the link consistent after tblActivityPlan changed. It unlinks this
        ''' entity from the previous plan's collection, adds it once to the new plan's collection,
        ''' and copies the plan's key into ActivityPlan. The Contains checks make each step
        ''' repeatable, so a plan that already added this entity from its own side gets no
        ''' duplicate.
        ''' </summary>
        Private Sub FixuptblActivityPlan(previousValue As tblActivityPlan)
            If Me.IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblPupilApplications.Contains(Me) Then
                previousValue.tblPupilApplications.Remove(Me)
            End If

            If tblActivityPlan IsNot Nothing Then
                If Not tblActivityPlan.tblPupilApplications.Contains(Me) Then
                    tblActivityPlan.tblPupilApplications.Add(Me)
                End If

                ' The key goes through the ActivityPlan setter. Since the plan's own key equals
                ' the new value, that setter's mismatch check keeps the reference just set. When
                ' the reference is cleared instead, the non-nullable key keeps its last value.
                ActivityPlan = tblActivityPlan.ActivityPlan
            End If

            ' Original-value bookkeeping. If the tracker already holds an original for this
            ' reference and it is the very object now assigned, the change has been undone and the
            ' entry is removed; otherwise previousValue goes to RecordOriginalValue. For example,
            ' replacing plan P1 with P2 records P1, and switching back to P1 later finds P1 stored
            ' and drops the entry.
            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblActivityPlan") AndAlso ChangeTracker.OriginalValues("tblActivityPlan") Is tblActivityPlan Then
                    ChangeTracker.OriginalValues.Remove("tblActivityPlan")
                Else
                    ChangeTracker.RecordOriginalValue("tblActivityPlan", previousValue)
                End If
                ' A newly linked plan whose tracker is off is switched on with StartTracking,
                ' matching this entity, which reaches this branch only with tracking enabled.
                If tblActivityPlan IsNot Nothing AndAlso Not tblActivityPlan.ChangeTracker.ChangeTrackingEnabled Then
                    tblActivityPlan.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Same steps as FixuptblActivityPlan. Here the assessment's Assessment value is copied
        ''' into StartAssessment, and clearing the reference leaves StartAssessment unchanged.
        ''' </summary>
        Private Sub FixuptblAssessment(previousValue As tblAssessment)
            If Me.IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblPupilApplications.Contains(Me) Then
                previousValue.tblPupilApplications.Remove(Me)
            End If

            If tblAssessment IsNot Nothing Then
                If Not tblAssessment.tblPupilApplications.Contains(Me) Then
                    tblAssessment.tblPupilApplications.Add(Me)
                End If

                StartAssessment = tblAssessment.Assessment
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblAssessment") AndAlso ChangeTracker.OriginalValues("tblAssessment") Is tblAssessment Then
                    ChangeTracker.OriginalValues.Remove("tblAssessment")
                Else
                    ChangeTracker.RecordOriginalValue("tblAssessment", previousValue)
                End If
                If tblAssessment IsNot Nothing AndAlso Not tblAssessment.ChangeTracker.ChangeTrackingEnabled Then
                    tblAssessment.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Nullable-key variant. Besides the steps above, clearing the reference also sets
        ''' CoachRoute to Nothing unless skipKeys is True. The tblCoachRoute setter calls it without
        ''' skipKeys, so on that path clearing always empties the key.
        ''' </summary>
        Private Sub FixuptblCoachRoute(previousValue As tblCoachRoute, Optional ByVal skipKeys As Boolean = False)
            If Me.IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblPupilApplications.Contains(Me) Then
                previousValue.tblPupilApplications.Remove(Me)
            End If

            If tblCoachRoute IsNot Nothing Then
                If Not tblCoachRoute.tblPupilApplications.Contains(Me) Then
                    tblCoachRoute.tblPupilApplications.Add(Me)
                End If

                CoachRoute = tblCoachRoute.CoachRoute
            ElseIf Not skipKeys Then
                ' When the clearing starts in the CoachRoute setter itself, this assignment
                ' re-enters that setter while the outer call is still running. The outer call
                ' stores its own value last, so the key the caller asked for is what remains.
                CoachRoute = Nothing
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblCoachRoute") AndAlso ChangeTracker.OriginalValues("tblCoachRoute") Is tblCoachRoute Then
                    ChangeTracker.OriginalValues.Remove("tblCoachRoute")
                Else
                    ChangeTracker.RecordOriginalValue("tblCoachRoute", previousValue)
                End If
                If tblCoachRoute IsNot Nothing AndAlso Not tblCoachRoute.ChangeTracker.ChangeTrackingEnabled Then
                    tblCoachRoute.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Same nullable-key variant as FixuptblCoachRoute, writing CoachRouteStop from the stop's
        ''' own CoachRouteStop key. Clearing the stop does not touch CoachRoute or tblCoachRoute.
        ''' </summary>
        Private Sub FixuptblCoachRouteStop(previousValue As tblCoachRouteStop, Optional ByVal skipKeys As Boolean = False)
            If Me.IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblPupilApplications.Contains(Me) Then
                previousValue.tblPupilApplications.Remove(Me)
            End If

            If tblCoachRouteStop IsNot Nothing Then
                If Not tblCoachRouteStop.tblPupilApplications.Contains(Me) Then
                    tblCoachRouteStop.tblPupilApplications.Add(Me)
                End If

                CoachRouteStop = tblCoachRouteStop.CoachRouteStop
            ElseIf Not skipKeys Then
                CoachRouteStop = Nothing
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblCoachRouteStop") AndAlso ChangeTracker.OriginalValues("tblCoachRouteStop") Is tblCoachRouteStop Then
                    ChangeTracker.OriginalValues.Remove("tblCoachRouteStop")
                Else
                    ChangeTracker.RecordOriginalValue("tblCoachRouteStop", previousValue)
                End If
                If tblCoachRouteStop IsNot Nothing AndAlso Not tblCoachRouteStop.ChangeTracker.ChangeTrackingEnabled Then
                    tblCoachRouteStop.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Takes the invoice's TransID as InvoiceID. InvoiceNo is not updated here, so linking a
        ''' different invoice leaves InvoiceNo as it was.
        ''' </summary>
        Private Sub FixuptblDLInvoice(previousValue As tblDLInvoice, Optional ByVal skipKeys As Boolean = False)
            If Me.IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblPupilApplications.Contains(Me) Then
                previousValue.tblPupilApplications.Remove(Me)
            End If

            If tblDLInvoice IsNot Nothing Then
                If Not tblDLInvoice.tblPupilApplications.Contains(Me) Then
                    tblDLInvoice.tblPupilApplications.Add(Me)
                End If

                InvoiceID = tblDLInvoice.TransID
            ElseIf Not skipKeys Then
                InvoiceID = Nothing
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
        ''' Writes the payslip's TransID into ReceiptID and empties it when the payslip is cleared.
        ''' ReceiptNo, ReceiptLineNo and PrintReceipt are not touched.
        ''' </summary>
        Private Sub FixuptblPayslip(previousValue As tblPayslip, Optional ByVal skipKeys As Boolean = False)
            If Me.IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblPupilApplications.Contains(Me) Then
                previousValue.tblPupilApplications.Remove(Me)
            End If

            If tblPayslip IsNot Nothing Then
                If Not tblPayslip.tblPupilApplications.Contains(Me) Then
                    tblPayslip.tblPupilApplications.Add(Me)
                End If

                ReceiptID = tblPayslip.TransID
            ElseIf Not skipKeys Then
                ReceiptID = Nothing
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblPayslip") AndAlso ChangeTracker.OriginalValues("tblPayslip") Is tblPayslip Then
                    ChangeTracker.OriginalValues.Remove("tblPayslip")
                Else
                    ChangeTracker.RecordOriginalValue("tblPayslip", previousValue)
                End If
                If tblPayslip IsNot Nothing AndAlso Not tblPayslip.ChangeTracker.ChangeTrackingEnabled Then
                    tblPayslip.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Copies PupilTuitionID from the linked tuition record and empties it when the link is
        ''' cleared, following the nullable-key variant.
        ''' </summary>
        Private Sub FixuptblPupilTuition(previousValue As tblPupilTuition, Optional ByVal skipKeys As Boolean = False)
            If Me.IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblPupilApplications.Contains(Me) Then
                previousValue.tblPupilApplications.Remove(Me)
            End If

            If tblPupilTuition IsNot Nothing Then
                If Not tblPupilTuition.tblPupilApplications.Contains(Me) Then
                    tblPupilTuition.tblPupilApplications.Add(Me)
                End If

                PupilTuitionID = tblPupilTuition.PupilTuitionID
            ElseIf Not skipKeys Then
                PupilTuitionID = Nothing
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblPupilTuition") AndAlso ChangeTracker.OriginalValues("tblPupilTuition") Is tblPupilTuition Then
                    ChangeTracker.OriginalValues.Remove("tblPupilTuition")
                Else
                    ChangeTracker.RecordOriginalValue("tblPupilTuition", previousValue)
                End If
                If tblPupilTuition IsNot Nothing AndAlso Not tblPupilTuition.ChangeTracker.ChangeTrackingEnabled Then
                    tblPupilTuition.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Copies the group's ResourceGroup key and empties the key when the reference is cleared.
        ''' ResourceSource is a separate text field and is not changed here.
        ''' </summary>
        Private Sub FixuptblResourceGroup(previousValue As tblResourceGroup, Optional ByVal skipKeys As Boolean = False)
            If Me.IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblPupilApplications.Contains(Me) Then
                previousValue.tblPupilApplications.Remove(Me)
            End If

            If tblResourceGroup IsNot Nothing Then
                If Not tblResourceGroup.tblPupilApplications.Contains(Me) Then
                    tblResourceGroup.tblPupilApplications.Add(Me)
                End If

                ResourceGroup = tblResourceGroup.ResourceGroup
            ElseIf Not skipKeys Then
                ResourceGroup = Nothing
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblResourceGroup") AndAlso ChangeTracker.OriginalValues("tblResourceGroup") Is tblResourceGroup Then
                    ChangeTracker.OriginalValues.Remove("tblResourceGroup")
                Else
                    ChangeTracker.RecordOriginalValue("tblResourceGroup", previousValue)
                End If
                If tblResourceGroup IsNot Nothing AndAlso Not tblResourceGroup.ChangeTracker.ChangeTrackingEnabled Then
                    tblResourceGroup.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Writes the subsidy's Subsidy key into TuitionSubsidy. TuitionSubsidyAmt is not derived
        ''' from the linked subsidy here and keeps whatever value it holds.
        ''' </summary>
        Private Sub FixuptblSubsidy(previousValue As tblSubsidy, Optional ByVal skipKeys As Boolean = False)
            If Me.IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblPupilApplications.Contains(Me) Then
                previousValue.tblPupilApplications.Remove(Me)
            End If

            If tblSubsidy IsNot Nothing Then
                If Not tblSubsidy.tblPupilApplications.Contains(Me) Then
                    tblSubsidy.tblPupilApplications.Add(Me)
                End If

                TuitionSubsidy = tblSubsidy.Subsidy
            ElseIf Not skipKeys Then
                TuitionSubsidy = Nothing
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblSubsidy") AndAlso ChangeTracker.OriginalValues("tblSubsidy") Is tblSubsidy Then
                    ChangeTracker.OriginalValues.Remove("tblSubsidy")
                Else
                    ChangeTracker.RecordOriginalValue("tblSubsidy", previousValue)
                End If
                If tblSubsidy IsNot Nothing AndAlso Not tblSubsidy.ChangeTracker.ChangeTrackingEnabled Then
                    tblSubsidy.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Non-nullable variant: TuitionActivityRate takes the rate's ActivityRate key when linked
        ''' and keeps its last value when unlinked. TuitionCost is not recalculated from the rate.
        ''' </summary>
        Private Sub FixuptblActivityRate(previousValue As tblActivityRate)
            If Me.IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblPupilApplications.Contains(Me) Then
                previousValue.tblPupilApplications.Remove(Me)
            End If

            If tblActivityRate IsNot Nothing Then
                If Not tblActivityRate.tblPupilApplications.Contains(Me) Then
                    tblActivityRate.tblPupilApplications.Add(Me)
                End If

                TuitionActivityRate = tblActivityRate.ActivityRate
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblActivityRate") AndAlso ChangeTracker.OriginalValues("tblActivityRate") Is tblActivityRate Then
                    ChangeTracker.OriginalValues.Remove("tblActivityRate")
                Else
                    ChangeTracker.RecordOriginalValue("tblActivityRate", previousValue)
                End If
                If tblActivityRate IsNot Nothing AndAlso Not tblActivityRate.ChangeTracker.ChangeTrackingEnabled Then
                    tblActivityRate.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Copies ContactID into CustomerContactID. With no skipKeys parameter and no else branch,
        ''' clearing the contact leaves CustomerContactID set.
        ''' </summary>
        Private Sub FixuptblContact(previousValue As tblContact)
            If Me.IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblPupilApplications.Contains(Me) Then
                previousValue.tblPupilApplications.Remove(Me)
            End If

            If tblContact IsNot Nothing Then
                If Not tblContact.tblPupilApplications.Contains(Me) Then
                    tblContact.tblPupilApplications.Add(Me)
                End If

                CustomerContactID = tblContact.ContactID
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblContact") AndAlso ChangeTracker.OriginalValues("tblContact") Is tblContact Then
                    ChangeTracker.OriginalValues.Remove("tblContact")
                Else
                    ChangeTracker.RecordOriginalValue("tblContact", previousValue)
                End If
                If tblContact IsNot Nothing AndAlso Not tblContact.ChangeTracker.ChangeTrackingEnabled Then
                    tblContact.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Nullable variant, so clearing the teacher empties TeacherID. TeacherID's own setter can
        ''' start this routine by dropping a teacher whose key no longer matches.
        ''' </summary>
        Private Sub FixuptblTeacher(previousValue As tblTeacher, Optional ByVal skipKeys As Boolean = False)
            If Me.IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblPupilApplications.Contains(Me) Then
                previousValue.tblPupilApplications.Remove(Me)
            End If

            If tblTeacher IsNot Nothing Then
                If Not tblTeacher.tblPupilApplications.Contains(Me) Then
                    tblTeacher.tblPupilApplications.Add(Me)
                End If

                TeacherID = tblTeacher.TeacherID
            ElseIf Not skipKeys Then
                TeacherID = Nothing
            End If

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

        ''' <summary>
        ''' Copies the pupil's PupilID when linked and leaves it when unlinked. The summary fields
        ''' PupilFirstName and PupilLastName are not refreshed here; they change only when assigned
        ''' directly.
        ''' </summary>
        Private Sub FixuptblPupil(previousValue As tblPupil)
            If Me.IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblPupilApplications.Contains(Me) Then
                previousValue.tblPupilApplications.Remove(Me)
            End If

            If tblPupil IsNot Nothing Then
                If Not tblPupil.tblPupilApplications.Contains(Me) Then
                    tblPupil.tblPupilApplications.Add(Me)
                End If

                PupilID = tblPupil.PupilID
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
        ''' Copies the debtor's Debtor key into the Debtor property. Because that key is a
        ''' non-nullable Guid, clearing the reference leaves it set.
        ''' </summary>
        Private Sub FixuptblDebtor(previousValue As tblDebtor)
            If Me.IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblPupilApplications.Contains(Me) Then
                previousValue.tblPupilApplications.Remove(Me)
            End If

            If tblDebtor IsNot Nothing Then
                If Not tblDebtor.tblPupilApplications.Contains(Me) Then
                    tblDebtor.tblPupilApplications.Add(Me)
                End If

                Debtor = tblDebtor.Debtor
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblDebtor") AndAlso ChangeTracker.OriginalValues("tblDebtor") Is tblDebtor Then
                    ChangeTracker.OriginalValues.Remove("tblDebtor")
                Else
                    ChangeTracker.RecordOriginalValue("tblDebtor", previousValue)
                End If
                If tblDebtor IsNot Nothing AndAlso Not tblDebtor.ChangeTracker.ChangeTrackingEnabled Then
                    tblDebtor.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Unlike most routines here, this one uses the remission's
        ''' tblPupilApplicationByPayerTuitionRemission collection. An application that uses one
        ''' remission in both roles therefore appears once in each of that remission's two
        ''' collections. PayerTuitionRemissionDsc is not refreshed here.
        ''' </summary>
        Private Sub FixuptblRemissionByPayerTuitionRemission(previousValue As tblRemission, Optional ByVal skipKeys As Boolean = False)
            If Me.IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblPupilApplicationByPayerTuitionRemission.Contains(Me) Then
                previousValue.tblPupilApplicationByPayerTuitionRemission.Remove(Me)
            End If

            If tblRemissionByPayerTuitionRemission IsNot Nothing Then
                If Not tblRemissionByPayerTuitionRemission.tblPupilApplicationByPayerTuitionRemission.Contains(Me) Then
                    tblRemissionByPayerTuitionRemission.tblPupilApplicationByPayerTuitionRemission.Add(Me)
                End If

                PayerTuitionRemission = tblRemissionByPayerTuitionRemission.Remission
            ElseIf Not skipKeys Then
                PayerTuitionRemission = Nothing
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblRemissionByPayerTuitionRemission") AndAlso ChangeTracker.OriginalValues("tblRemissionByPayerTuitionRemission") Is tblRemissionByPayerTuitionRemission Then
                    ChangeTracker.OriginalValues.Remove("tblRemissionByPayerTuitionRemission")
                Else
                    ChangeTracker.RecordOriginalValue("tblRemissionByPayerTuitionRemission", previousValue)
                End If
                If tblRemissionByPayerTuitionRemission IsNot Nothing AndAlso Not tblRemissionByPayerTuitionRemission.ChangeTracker.ChangeTrackingEnabled Then
                    tblRemissionByPayerTuitionRemission.StartTracking()
                End If
            End If
        End Sub

        Private Sub FixuptblRemissionByTuitionRemission(previousValue As tblRemission, Optional ByVal skipKeys As Boolean = False)
            If Me.IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblPupilApplicationByTuitionRemission.Contains(Me) Then
                previousValue.tblPupilApplicationByTuitionRemission.Remove(Me)
            End If

            If tblRemissionByTuitionRemission IsNot Nothing Then
                If Not tblRemissionByTuitionRemission.tblPupilApplicationByTuitionRemission.Contains(Me) Then
                    tblRemissionByTuitionRemission.tblPupilApplicationByTuitionRemission.Add(Me)
                End If

                TuitionRemission = tblRemissionByTuitionRemission.Remission
            ElseIf Not skipKeys Then
                TuitionRemission = Nothing
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                ' The original-value entry is keyed by the navigation property name, so the
                ' payer-role and tuition-role links keep separate history even when they point at
                ' the same tblRemission.
                If ChangeTracker.OriginalValues.ContainsKey("tblRemissionByTuitionRemission") AndAlso ChangeTracker.OriginalValues("tblRemissionByTuitionRemission") Is tblRemissionByTuitionRemission Then
                    ChangeTracker.OriginalValues.Remove("tblRemissionByTuitionRemission")
                Else
                    ChangeTracker.RecordOriginalValue("tblRemissionByTuitionRemission", previousValue)
                End If
                If tblRemissionByTuitionRemission IsNot Nothing AndAlso Not tblRemissionByTuitionRemission.ChangeTracker.ChangeTrackingEnabled Then
                    tblRemissionByTuitionRemission.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Non-nullable variant, like FixuptblActivityPlan. Subject takes the linked subject's key
        ''' and keeps its last value when the reference is cleared, for example during
        ''' ClearNavigationProperties on deletion.
        ''' </summary>
        Private Sub FixuptblSubject(previousValue As tblSubject)
            If Me.IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblPupilApplications.Contains(Me) Then
                previousValue.tblPupilApplications.Remove(Me)
            End If

            If tblSubject IsNot Nothing Then
                If Not tblSubject.tblPupilApplications.Contains(Me) Then
                    tblSubject.tblPupilApplications.Add(Me)
                End If

                Subject = tblSubject.Subject
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblSubject") AndAlso ChangeTracker.OriginalValues("tblSubject") Is tblSubject Then
                    ChangeTracker.OriginalValues.Remove("tblSubject")
                Else
                    ChangeTracker.RecordOriginalValue("tblSubject", previousValue)
                End If
                If tblSubject IsNot Nothing AndAlso Not tblSubject.ChangeTracker.ChangeTrackingEnabled Then
                    tblSubject.StartTracking()
                End If
            End If
        End Sub


#End Region

    End Class
End Namespace
