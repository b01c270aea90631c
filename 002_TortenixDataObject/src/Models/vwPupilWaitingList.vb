' Holds one flat row of pupil waiting-list data (pupil, debtor, venue, activity, payment, teacher
' and assessment values) as a serializable data contract that tracks its own edits. Every property
' setter follows one pattern: it skips equal values, hands the old value to the ChangeTracker,
' stores the new one and calls OnPropertyChanged, which sets the tracker state to Modified and
' raises PropertyChanged. The tracker is created lazily by the ChangeTracker getter, so the first
' setter call or any read of ChangeTracker creates it and wires HandleObjectStateChanging to it.
' Clone copies the record through a DataContractSerializer round trip, which also runs the
' deserialization callbacks that switch tracking on in the copy. The relationship members have no
' named cases, so they report no parent type and return False for every child entity.
Imports System.ComponentModel
Imports Tortenix.Manager.DataObject

Namespace Models

    ''' <summary>
    ''' IsReference:=True makes the serializer write each object once per graph and refer back to it
    ''' afterwards, so objects shared within the record keep their identity through Clone and any
    ''' other DataContract round trip.
    ''' </summary>
    <Serializable()>
    <Runtime.Serialization.DataContract(IsReference:=True)>
    Public Class vwPupilWaitingList
        Implements IObjectWithChangeTracker, INotifyPropertyChanged

        ''' <summary>
        ''' Backing field for RecordCount; like every backing field here it is read directly by its
        ''' getter and, in the shown code, written only through its setter, so writing the field
        ''' itself would skip both original-value recording and change notification.
        ''' </summary>
        Private _recordCount As Integer
        ''' <summary>
        ''' DataMember sits on the property, not the field, so the serializer reads through the
        ''' getter and writes through the setter; deserializing a value that differs from the
        ''' field's default therefore runs the setter's tracking steps.
        ''' </summary>
        <Runtime.Serialization.DataMember()> _
        Public Property RecordCount() As Integer
            Get
                Return _recordCount
            End Get
            Set(ByVal value As Integer)
                ' Object.Equals boxes both sides, so value types compare by value and strings by
                ' content: setting "A" over a stored "A" does nothing, while setting Nothing over
                ' a stored string counts as a change because Object.Equals with one Nothing side
                ' is False.
                If (Not Object.Equals(_recordCount, value)) Then
                    ' The old value has to be captured before the assignment on the next line;
                    ' swapping the two lines would hand the tracker the new value instead. The
                    ' property name is a string literal, so renaming the property means editing it
                    ' here, in the OnPropertyChanged argument and in GetDataboundProperties.
                    ChangeTracker.RecordOriginalValue("RecordCount", _recordCount)
                    _recordCount = value
                    ' Called only after the field holds the new value, so a listener that reads
                    ' RecordCount inside its handler sees the updated number.
                    OnPropertyChanged("RecordCount")
                End If
            End Set
        End Property

        Private _activityDsc As String
        <Runtime.Serialization.DataMember()> _
        Public Property ActivityDsc() As String
            Get
                Return _activityDsc
            End Get
            Set(ByVal value As String)
                If (Not Object.Equals(_activityDsc, value)) Then
                    ChangeTracker.RecordOriginalValue("ActivityDsc", _activityDsc)
                    _activityDsc = value
                    OnPropertyChanged("ActivityDsc")
                End If
            End Set
        End Property

        Private _debtorTitle As String
        <Runtime.Serialization.DataMember()> _
        Public Property DebtorTitle() As String
            Get
                Return _debtorTitle
            End Get
            Set(ByVal value As String)
                If (Not Object.Equals(_debtorTitle, value)) Then
                    ChangeTracker.RecordOriginalValue("DebtorTitle", _debtorTitle)
                    _debtorTitle = value
                    OnPropertyChanged("DebtorTitle")
                End If
            End Set
        End Property

        Private _debtorFirstName As String
        <Runtime.Serialization.DataMember()> _
        Public Property DebtorFirstName() As String
            Get
                Return _debtorFirstName
            End Get
            Set(ByVal value As String)
                If (Not Object.Equals(_debtorFirstName, value)) Then
                    ChangeTracker.RecordOriginalValue("DebtorFirstName", _debtorFirstName)
                    _debtorFirstName = value
                    OnPropertyChanged("DebtorFirstName")
                End If
            End Set
        End Property

        Private _debtorLastName As String
        <Runtime.Serialization.DataMember()> _
        Public Property DebtorLastName() As String
            Get
                Return _debtorLastName
            End Get
            Set(ByVal value As String)
                If (Not Object.Equals(_debtorLastName, value)) Then
                    ChangeTracker.RecordOriginalValue("DebtorLastName", _debtorLastName)
                    _debtorLastName = value
                    OnPropertyChanged("DebtorLastName")
                End If
            End Set
        End Property

        Private _venueName As String
        <Runtime.Serialization.DataMember()> _
        Public Property VenueName() As String
            Get
                Return _venueName
            End Get
            Set(ByVal value As String)
                If (Not Object.Equals(_venueName, value)) Then
                    ChangeTracker.RecordOriginalValue("VenueName", _venueName)
                    _venueName = value
                    OnPropertyChanged("VenueName")
                End If
            End Set
        End Property

        Private _subjectDsc As String
        <Runtime.Serialization.DataMember()> _
        Public Property SubjectDsc() As String
            Get
                Return _subjectDsc
            End Get
            Set(ByVal value As String)
                If (Not Object.Equals(_subjectDsc, value)) Then
                    ChangeTracker.RecordOriginalValue("SubjectDsc", _subjectDsc)
                    _subjectDsc = value
                    OnPropertyChanged("SubjectDsc")
                End If
            End Set
        End Property

        Private _remissionDsc As String
        <Runtime.Serialization.DataMember()> _
        Public Property RemissionDsc() As String
            Get
                Return _remissionDsc
            End Get
            Set(ByVal value As String)
                If (Not Object.Equals(_remissionDsc, value)) Then
                    ChangeTracker.RecordOriginalValue("RemissionDsc", _remissionDsc)
                    _remissionDsc = value
                    OnPropertyChanged("RemissionDsc")
                End If
            End Set
        End Property

        Private _activityRateDsc As String
        <Runtime.Serialization.DataMember()> _
        Public Property ActivityRateDsc() As String
            Get
                Return _activityRateDsc
            End Get
            Set(ByVal value As String)
                If (Not Object.Equals(_activityRateDsc, value)) Then
                    ChangeTracker.RecordOriginalValue("ActivityRateDsc", _activityRateDsc)
                    _activityRateDsc = value
                    OnPropertyChanged("ActivityRateDsc")
                End If
            End Set
        End Property

        Private _subsidyDsc As String
        <Runtime.Serialization.DataMember()> _
        Public Property SubsidyDsc() As String
            Get
                Return _subsidyDsc
            End Get
            Set(ByVal value As String)
                If (Not Object.Equals(_subsidyDsc, value)) Then
                    ChangeTracker.RecordOriginalValue("SubsidyDsc", _subsidyDsc)
                    _subsidyDsc = value
                    OnPropertyChanged("SubsidyDsc")
                End If
            End Set
        End Property

        Private _billingTypeDsc As String
        <Runtime.Serialization.DataMember()> _
        Public Property BillingTypeDsc() As String
            Get
                Return _billingTypeDsc
            End Get
            Set(ByVal value As String)
                If (Not Object.Equals(_billingTypeDsc, value)) Then
                    ChangeTracker.RecordOriginalValue("BillingTypeDsc", _billingTypeDsc)
                    _billingTypeDsc = value
                    OnPropertyChanged("BillingTypeDsc")
                End If
            End Set
        End Property

        Private _resourceGroupDsc As String
        <Runtime.Serialization.DataMember()> _
        Public Property ResourceGroupDsc() As String
            Get
                Return _resourceGroupDsc
            End Get
            Set(ByVal value As String)
                If (Not Object.Equals(_resourceGroupDsc, value)) Then
                    ChangeTracker.RecordOriginalValue("ResourceGroupDsc", _resourceGroupDsc)
                    _resourceGroupDsc = value
                    OnPropertyChanged("ResourceGroupDsc")
                End If
            End Set
        End Property

        ''' <summary>
        ''' EntityKey returns this field, so PupilID rather than PupilWaitingID is the identity
        ''' reported through the change-tracking interface.
        ''' </summary>
        Private _pupilID As Guid
        <Runtime.Serialization.DataMember()> _
        Public Property PupilID() As Guid
            Get
                Return _pupilID
            End Get
            Set(ByVal value As Guid)
                If (Not Object.Equals(_pupilID, value)) Then
                    ChangeTracker.RecordOriginalValue("PupilID", _pupilID)
                    _pupilID = value
                    OnPropertyChanged("PupilID")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Not used by EntityKey: two waiting-list rows for the same pupil differ here but return
        ''' the same EntityKey.
        ''' </summary>
        Private _pupilWaitingID As Guid
        <Runtime.Serialization.DataMember()> _
        Public Property PupilWaitingID() As Guid
            Get
                Return _pupilWaitingID
            End Get
            Set(ByVal value As Guid)
                If (Not Object.Equals(_pupilWaitingID, value)) Then
                    ChangeTracker.RecordOriginalValue("PupilWaitingID", _pupilWaitingID)
                    _pupilWaitingID = value
                    OnPropertyChanged("PupilWaitingID")
                End If
            End Set
        End Property

        Private _resourceSource As String
        <Runtime.Serialization.DataMember()> _
        Public Property ResourceSource() As String
            Get
                Return _resourceSource
            End Get
            Set(ByVal value As String)
                If (Not Object.Equals(_resourceSource, value)) Then
                    ChangeTracker.RecordOriginalValue("ResourceSource", _resourceSource)
                    _resourceSource = value
                    OnPropertyChanged("ResourceSource")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Date is a non-nullable value type, so this field always holds a date, the default Date
        ''' value until first set; StartDate below is the nullable counterpart.
        ''' </summary>
        Private _applicationDate As Date
        <Runtime.Serialization.DataMember()> _
        Public Property ApplicationDate() As Date
            Get
                Return _applicationDate
            End Get
            Set(ByVal value As Date)
                If (Not Object.Equals(_applicationDate, value)) Then
                    ChangeTracker.RecordOriginalValue("ApplicationDate", _applicationDate)
                    _applicationDate = value
                    OnPropertyChanged("ApplicationDate")
                End If
            End Set
        End Property

        Private _startDate As Nullable(Of Date)
        <Runtime.Serialization.DataMember()> _
        Public Property StartDate() As Nullable(Of Date)
            Get
                Return _startDate
            End Get
            Set(ByVal value As Nullable(Of Date))
                ' Nullable(Of Date) boxes to Nothing when it has no value, so Object.Equals treats
                ' two empty values as equal; clearing an already empty StartDate records nothing
                ' and raises no event.
                If (Not Object.Equals(_startDate, value)) Then
                    ChangeTracker.RecordOriginalValue("StartDate", _startDate)
                    _startDate = value
                    OnPropertyChanged("StartDate")
                End If
            End Set
        End Property

        Private _notes As String
        <Runtime.Serialization.DataMember()> _
        Public Property Notes() As String
            Get
                Return _notes
            End Get
            Set(ByVal value As String)
                If (Not Object.Equals(_notes, value)) Then
                    ChangeTracker.RecordOriginalValue("Notes", _notes)
                    _notes = value
                    OnPropertyChanged("Notes")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Short holds -32768 to 32767; an Integer outside that range overflows when it is
        ''' converted for this setter, before the setter body runs.
        ''' </summary>
        Private _paymentType As Short
        <Runtime.Serialization.DataMember()> _
        Public Property PaymentType() As Short
            Get
                Return _paymentType
            End Get
            Set(ByVal value As Short)
                If (Not Object.Equals(_paymentType, value)) Then
                    ChangeTracker.RecordOriginalValue("PaymentType", _paymentType)
                    _paymentType = value
                    OnPropertyChanged("PaymentType")
                End If
            End Set
        End Property

        Private _chequeNo As String
        <Runtime.Serialization.DataMember()> _
        Public Property ChequeNo() As String
            Get
                Return _chequeNo
            End Get
            Set(ByVal value As String)
                If (Not Object.Equals(_chequeNo, value)) Then
                    ChangeTracker.RecordOriginalValue("ChequeNo", _chequeNo)
                    _chequeNo = value
                    OnPropertyChanged("ChequeNo")
                End If
            End Set
        End Property

        Private _paymentNotes As String
        <Runtime.Serialization.DataMember()> _
        Public Property PaymentNotes() As String
            Get
                Return _paymentNotes
            End Get
            Set(ByVal value As String)
                If (Not Object.Equals(_paymentNotes, value)) Then
                    ChangeTracker.RecordOriginalValue("PaymentNotes", _paymentNotes)
                    _paymentNotes = value
                    OnPropertyChanged("PaymentNotes")
                End If
            End Set
        End Property

        Private _paidWithApplication As Decimal
        <Runtime.Serialization.DataMember()> _
        Public Property PaidWithApplication() As Decimal
            Get
                Return _paidWithApplication
            End Get
            Set(ByVal value As Decimal)
                ' Decimal equality ignores trailing zeros: with 10.5 stored, assigning 10.50
                ' compares equal, so the tracker records nothing and the field keeps its original
                ' scale.
                If (Not Object.Equals(_paidWithApplication, value)) Then
                    ChangeTracker.RecordOriginalValue("PaidWithApplication", _paidWithApplication)
                    _paidWithApplication = value
                    OnPropertyChanged("PaidWithApplication")
                End If
            End Set
        End Property

        Private _teacherLetterSentDate As Nullable(Of Date)
        <Runtime.Serialization.DataMember()> _
        Public Property TeacherLetterSentDate() As Nullable(Of Date)
            Get
                Return _teacherLetterSentDate
            End Get
            Set(ByVal value As Nullable(Of Date))
                ' Same nullable rule as StartDate: an empty value compares equal to another empty
                ' value, while an empty value against a filled one is recorded as a change.
                If (Not Object.Equals(_teacherLetterSentDate, value)) Then
                    ChangeTracker.RecordOriginalValue("TeacherLetterSentDate", _teacherLetterSentDate)
                    _teacherLetterSentDate = value
                    OnPropertyChanged("TeacherLetterSentDate")
                End If
            End Set
        End Property

        Private _admissionStatus As String
        <Runtime.Serialization.DataMember()> _
        Public Property AdmissionStatus() As String
            Get
                Return _admissionStatus
            End Get
            Set(ByVal value As String)
                If (Not Object.Equals(_admissionStatus, value)) Then
                    ChangeTracker.RecordOriginalValue("AdmissionStatus", _admissionStatus)
                    _admissionStatus = value
                    OnPropertyChanged("AdmissionStatus")
                End If
            End Set
        End Property

        Private _teacherID As Nullable(Of Guid)
        <Runtime.Serialization.DataMember()> _
        Public Property TeacherID() As Nullable(Of Guid)
            Get
                Return _teacherID
            End Get
            Set(ByVal value As Nullable(Of Guid))
                ' A nullable Guid; two filled values compare by Guid content, and an empty value
                ' against a filled one counts as a change.
                If (Not Object.Equals(_teacherID, value)) Then
                    ChangeTracker.RecordOriginalValue("TeacherID", _teacherID)
                    _teacherID = value
                    OnPropertyChanged("TeacherID")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Debtor holds a Guid, not an object; nothing in this class ties it to the DebtorTitle,
        ''' DebtorFirstName and DebtorLastName text fields.
        ''' </summary>
        Private _debtor As Guid
        <Runtime.Serialization.DataMember()> _
        Public Property Debtor() As Guid
            Get
                Return _debtor
            End Get
            Set(ByVal value As Guid)
                If (Not Object.Equals(_debtor, value)) Then
                    ChangeTracker.RecordOriginalValue("Debtor", _debtor)
                    _debtor = value
                    OnPropertyChanged("Debtor")
                End If
            End Set
        End Property

        Private _venueContactID As Guid
        <Runtime.Serialization.DataMember()> _
        Public Property VenueContactID() As Guid
            Get
                Return _venueContactID
            End Get
            Set(ByVal value As Guid)
                If (Not Object.Equals(_venueContactID, value)) Then
                    ChangeTracker.RecordOriginalValue("VenueContactID", _venueContactID)
                    _venueContactID = value
                    OnPropertyChanged("VenueContactID")
                End If
            End Set
        End Property

        Private _payslipTransID As Nullable(Of Guid)
        <Runtime.Serialization.DataMember()> _
        Public Property PayslipTransID() As Nullable(Of Guid)
            Get
                Return _payslipTransID
            End Get
            Set(ByVal value As Nullable(Of Guid))
                If (Not Object.Equals(_payslipTransID, value)) Then
                    ChangeTracker.RecordOriginalValue("PayslipTransID", _payslipTransID)
                    _payslipTransID = value
                    OnPropertyChanged("PayslipTransID")
                End If
            End Set
        End Property

        Private _assessmentCode As String
        <Runtime.Serialization.DataMember()> _
        Public Property AssessmentCode() As String
            Get
                Return _assessmentCode
            End Get
            Set(ByVal value As String)
                If (Not Object.Equals(_assessmentCode, value)) Then
                    ChangeTracker.RecordOriginalValue("AssessmentCode", _assessmentCode)
                    _assessmentCode = value
                    OnPropertyChanged("AssessmentCode")
                End If
            End Set
        End Property

        Private _assessmentValue As Nullable(Of Short)
        <Runtime.Serialization.DataMember()> _
        Public Property AssessmentValue() As Nullable(Of Short)
            Get
                Return _assessmentValue
            End Get
            Set(ByVal value As Nullable(Of Short))
                ' Nullable(Of Short) compares the boxed Short values, so 5 over a stored 5 is
                ' ignored while 5 over an empty value is recorded.
                If (Not Object.Equals(_assessmentValue, value)) Then
                    ChangeTracker.RecordOriginalValue("AssessmentValue", _assessmentValue)
                    _assessmentValue = value
                    OnPropertyChanged("AssessmentValue")
                End If
            End Set
        End Property

        Private _nQEQUIV As Nullable(Of Short)
        <Runtime.Serialization.DataMember()> _
        Public Property NQEQUIV() As Nullable(Of Short)
            Get
                Return _nQEQUIV
            End Get
            Set(ByVal value As Nullable(Of Short))
                If (Not Object.Equals(_nQEQUIV, value)) Then
                    ' NQEQUIV is stored and tracked like the other nullable shorts; its name is
                    ' used verbatim as the tracker key and in GetDataboundProperties.
                    ChangeTracker.RecordOriginalValue("NQEQUIV", _nQEQUIV)
                    _nQEQUIV = value
                    OnPropertyChanged("NQEQUIV")
                End If
            End Set
        End Property

        Private _pupilTuitionID As Nullable(Of Guid)
        <Runtime.Serialization.DataMember()> _
        Public Property PupilTuitionID() As Nullable(Of Guid)
            Get
                Return _pupilTuitionID
            End Get
            Set(ByVal value As Nullable(Of Guid))
                If (Not Object.Equals(_pupilTuitionID, value)) Then
                    ChangeTracker.RecordOriginalValue("PupilTuitionID", _pupilTuitionID)
                    _pupilTuitionID = value
                    OnPropertyChanged("PupilTuitionID")
                End If
            End Set
        End Property

        ''' <summary>
        ''' BillingType is a nullable Guid while BillingTypeDsc above carries text; the two are set
        ''' independently and nothing here keeps them in step.
        ''' </summary>
        Private _billingType As Nullable(Of Guid)
        <Runtime.Serialization.DataMember()> _
        Public Property BillingType() As Nullable(Of Guid)
            Get
                Return _billingType
            End Get
            Set(ByVal value As Nullable(Of Guid))
                If (Not Object.Equals(_billingType, value)) Then
                    ChangeTracker.RecordOriginalValue("BillingType", _billingType)
                    _billingType = value
                    OnPropertyChanged("BillingType")
                End If
            End Set
        End Property


        ''' <summary>
        ''' Returns PupilID, not PupilWaitingID, so every row for one pupil reports the same key.
        ''' </summary>
        Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
            Return _pupilID
        End Function

        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return ""
        End Function

        ''' <summary>
        ''' Builds a new list on each call, so a caller may alter the result without affecting later
        ''' calls. Nineteen of the class's thirty-three properties are listed; RecordCount,
        ''' VenueName, PupilID, PupilWaitingID, ResourceSource, ApplicationDate, Notes,
        ''' AdmissionStatus, Debtor, VenueContactID and the four payment fields from PaymentType to
        ''' PaidWithApplication are left out.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties

            Dim resp As New List(Of String)
            ' Entries are plain strings in the order added, so a misspelt or stale property name
            ' here is not caught at compile time.
            resp.Add("ActivityDsc")
            resp.Add("DebtorTitle")
            resp.Add("DebtorFirstName")
            resp.Add("DebtorLastName")
            resp.Add("SubjectDsc")
            resp.Add("RemissionDsc")
            resp.Add("ActivityRateDsc")
            resp.Add("SubsidyDsc")
            resp.Add("BillingTypeDsc")
            resp.Add("ResourceGroupDsc")
            resp.Add("StartDate")
            resp.Add("TeacherLetterSentDate")
            resp.Add("TeacherID")
            resp.Add("PayslipTransID")
            resp.Add("AssessmentCode")
            resp.Add("AssessmentValue")
            resp.Add("NQEQUIV")
            resp.Add("PupilTuitionID")
            resp.Add("BillingType")

            Return resp
        End Function

        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType

            ' ToLower lets case variants of a foreign-key name, such as "TeacherID" and
            ' "teacherid", meet the same lower-case Case label; a Nothing argument throws here
            ' before the Select is reached.
            Dim fKeyName As String = ForeignKeyPropertyName.ToLower()


            ' The Select has no Case labels, so every name falls through to the Return below.
            Select Case fKeyName

            End Select

            ' Nothing means no parent type is known for the given key.
            Return Nothing

        End Function


        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return ""
        End Function


        ''' <summary>
        ''' Add a related entity to this record to it's child collection
        ''' </summary>
        ''' <returns>True if the action was successful, otherwise false</returns>
        ''' <remarks>Used to synchronize entity to the relevant enity collection on this record</remarks>
        Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection

            ' GetType gives the runtime type and the Select matches its Name, which carries no
            ' namespace; an Entity of Nothing throws here.
            Dim t As Type = Entity.GetType()

            Select Case t.Name

                ' Only Case Else exists, so every entity type gets False and no collection
                ' changes.
                Case Else
                    Return False
            End Select

        End Function
        ''' <summary>
        ''' Remove a related entity of this record from it's child collection
        ''' </summary>
        ''' <returns>True if the action was successful, otherwise false</returns>
        ''' <remarks>Used to synchronize entity to the relevant enity collection on this record</remarks>
        Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection

            ' Works like AddEntityToCollection: the runtime type Name is selected on, and an
            ' Entity of Nothing throws at GetType.
            Dim t As Type = Entity.GetType()

            Select Case t.Name

                Case Else
                    ' With no named cases, removal reports False for any entity type.
                    Return False
            End Select

        End Function

        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            ' The serializer is built for this concrete class, so it writes and reads exactly the
            ' DataMember properties declared here, ChangeTracker included; reading ChangeTracker
            ' during the write creates a tracker on the source record if it had none.
            Dim cloneSerializer = New Runtime.Serialization.DataContractSerializer(GetType(vwPupilWaitingList))
            Using ms = New System.IO.MemoryStream()
                cloneSerializer.WriteObject(ms, Me)
                ' Rewinds the stream after writing; without this ReadObject would start at the end
                ' of the written data and fail.
                ms.Position = 0
                ' ReadObject builds the copy without running a constructor and calls
                ' OnDeserializingMethod and OnDeserializedMethod on it; the Using block disposes
                ' the stream only after the copy has been read.
                Return CType(cloneSerializer.ReadObject(ms), vwPupilWaitingList)
            End Using
        End Function

#Region "Object change tracking"

        ''' <summary>
        ''' NonSerialized only affects formatters that honour Serializable; under the DataContract
        ''' the tracker travels through the ChangeTracker property instead, because this field
        ''' carries no DataMember attribute.
        ''' </summary>
        <NonSerialized()>
        Private _changeTracker As ObjectChangeTracker

        ''' <summary>
        ''' Notifies Listeners when a property value has changed
        ''' </summary>
        ''' <param name="propertyName">The name of the property that has changed</param>
        Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)

            ' Added and Deleted are left alone so an edit never turns a new record into Modified
            ' or moves a deleted one back; for example, a record in state Added that has its Notes
            ' changed stays Added. Every other state, Modified included, becomes Modified.
            If ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted Then
                ChangeTracker.State = ObjectState.Modified
            End If

            ' Raised after the state update, so a handler reading ChangeTracker.State already sees
            ' Modified, or the unchanged Added or Deleted.
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))

        End Sub

        ''' <summary>
        ''' Raises PropertyChanged without touching ChangeTracker.State, so a change reported
        ''' through this method leaves the record's state as it was.
        ''' </summary>
        Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' Declared Private, so outside code can subscribe only through an INotifyPropertyChanged
        ''' reference; RaiseEvent with no subscribers does nothing.
        ''' </summary>
        Private Event PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs) Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' The <see cref="ObjectChangeTracker" /> for this entity.
        ''' </summary>
        <Runtime.Serialization.DataMember()>
        Public Property ChangeTracker As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get
                ' Created on first read, and the handler is attached only when the tracker is
                ' created here, so repeated reads never attach it twice to the same tracker.
                If _changeTracker Is Nothing Then
                    _changeTracker = New ObjectChangeTracker()
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                Return _changeTracker
            End Get
            Set(ByVal value As ObjectChangeTracker)
                ' Detaches from the outgoing tracker before replacing it, so state changes on a
                ' tracker this record no longer uses cannot reach HandleObjectStateChanging.
                ' Assigning Nothing leaves no tracker, and the next read then creates a fresh one.
                If Not _changeTracker Is Nothing Then
                    RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                _changeTracker = value
                If Not _changeTracker Is Nothing Then
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
            End Set
        End Property

        Private Sub HandleObjectStateChanging(ByVal sender As Object, ByVal e As ObjectStateChangingEventArgs)
            ' Only a transition to Deleted acts; the call goes through the overridable
            ' ClearNavigationProperties, whose body in this class is empty.
            If e.NewState = ObjectState.Deleted Then
                ClearNavigationProperties()
            End If
        End Sub

#End Region

        ''' <summary>
        ''' Set only by the two serialization callbacks below; derived classes can read it through
        ''' the Protected getter but cannot change it, because the setter is Private.
        ''' </summary>
        Private _isDeserializing As Boolean


        Protected Property IsDeserializing As Boolean
            Get
                Return _isDeserializing
            End Get
            Private Set(ByVal value As Boolean)
                _isDeserializing = value
            End Set
        End Property

        <Runtime.Serialization.OnDeserializing()>
        Public Sub OnDeserializingMethod(ByVal context As Runtime.Serialization.StreamingContext)
            ' Runs before any member is read from the stream, so the flag is True while the
            ' serializer calls the property setters.
            Me.IsDeserializing = True
        End Sub

        <Runtime.Serialization.OnDeserialized()>
        Public Sub OnDeserializedMethod(ByVal context As Runtime.Serialization.StreamingContext)
            ' Runs after all members are assigned; reading ChangeTracker here creates a tracker if
            ' the stream supplied none, so ChangeTrackingEnabled is set on an object that exists.
            Me.IsDeserializing = False
            'start tracking on deserialisation
            Me.ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        ''' <summary>
        ''' Empty hook called when the tracker moves to Deleted; because it is Overridable, a
        ''' derived class can supply a body that runs at that point.
        ''' </summary>
        Protected Overridable Sub ClearNavigationProperties()
        End Sub

    End Class

End Namespace
