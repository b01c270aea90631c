' Holds one flat record of pupil, group, billing period, coach route, debtor contact and invoice
' fields, exchanged through a reference-preserving data contract. Every property setter follows
' one pattern: it compares old and new values with Object.Equals, passes the old value to the
' ChangeTracker, stores the new one, and calls OnPropertyChanged, which marks the tracker Modified
' unless the record is Added or Deleted, then raises PropertyChanged. The ChangeTracker property
' creates its tracker lazily and moves the ObjectStateChanging subscription to whichever tracker
' is current, so a switch to Deleted reaches ClearNavigationProperties. The deserialization
' callbacks toggle IsDeserializing and turn tracking on afterwards, and Clone copies the record by
' serializing it through a memory stream and reading it back.
Imports System.ComponentModel
Imports System.Runtime.Serialization

Namespace Models
    ''' <summary>
    ''' Serializable covers formatter-based serialization, while DataContract with IsReference set
    ''' to True makes DataContractSerializer write each instance once and refer back to it by id, so
    ''' an object reached twice in a graph comes back as one shared instance rather than two copies.
    ''' </summary>
    <Serializable()>
    <DataContract(IsReference:=True)>
    Public Class vwPupilGroupMembership
        Implements IObjectWithChangeTracker, INotifyPropertyChanged

#Region "Primitive Properties"

        ''' <summary>
        ''' Also returned by EntityKey, which reads this field directly instead of going through the
        ''' property.
        ''' </summary>
        Private _pupilId As Guid
        <DataMember()>
        Public Property PupilId As Guid
            Get
                Return _pupilId
            End Get
            Set(ByVal value As Guid)
                ' Object.Equals boxes both Guids and compares them by value, so assigning the
                ' value already held records nothing, leaves the tracker state alone and raises no
                ' event.
                If (Not Object.Equals(_pupilId, value)) Then
                    ' The old value has to be recorded before the field is overwritten; swapping
                    ' these two lines would pass the new value as the original. Reaching
                    ' ChangeTracker here also creates the tracker on first use.
                    ChangeTracker.RecordOriginalValue("PupilId", _pupilId)
                    _pupilId = value
                    ' The literal passed here and to RecordOriginalValue must match the property
                    ' name exactly. Binding clients look the property up by this string, and
                    ' GetDataboundProperties uses the same strings, so renaming the property
                    ' without updating all of them breaks change notification.
                    OnPropertyChanged("PupilId")
                End If
            End Set
        End Property

        Private _groupName As String
        <DataMember()>
        Public Property GroupName As String
            Get
                Return _groupName
            End Get
            Set(ByVal value As String)
                ' For strings, Object.Equals makes an ordinal, case-sensitive comparison, and
                ' Nothing is not equal to an empty string. Changing "Year 7" to "year 7", or
                ' Nothing to "", counts as a change and marks the record Modified.
                If (Not Object.Equals(_groupName, value)) Then
                    ChangeTracker.RecordOriginalValue("GroupName", _groupName)
                    _groupName = value
                    OnPropertyChanged("GroupName")
                End If
            End Set
        End Property

        ''' <summary>
        ''' StartDate is a non-nullable Date, so it holds the default value of Date until it is
        ''' assigned; unlike FinishDate it cannot express "no value".
        ''' </summary>
        Private _startDate As Date
        <DataMember()>
        Public Property StartDate As Date
            Get
                Return _startDate
            End Get
            Set(ByVal value As Date)
                ' Comparing two Date values with Object.Equals compares their tick counts, so the
                ' same instant given with a different Kind still counts as equal here.
                If (Not Object.Equals(_startDate, value)) Then
                    ChangeTracker.RecordOriginalValue("StartDate", _startDate)
                    _startDate = value
                    OnPropertyChanged("StartDate")
                End If
            End Set
        End Property

        Private _finishDate As Nullable(Of DateTime)
        <DataMember()>
        Public Property FinishDate As Nullable(Of DateTime)
            Get
                Return _finishDate
            End Get
            Set(ByVal value As Nullable(Of DateTime))
                ' A Nullable that holds no value boxes to Nothing, so Object.Equals(Nothing,
                ' Nothing) is True and clearing an already empty FinishDate is ignored. Going from
                ' Nothing to a date, or from a date to Nothing, is treated as a change.
                If (Not Object.Equals(_finishDate, value)) Then
                    ChangeTracker.RecordOriginalValue("FinishDate", _finishDate)
                    _finishDate = value
                    OnPropertyChanged("FinishDate")
                End If
            End Set
        End Property

        Private _leaveReasonDsc As String
        <DataMember()>
        Public Property LeaveReasonDsc As String
            Get
                Return _leaveReasonDsc
            End Get
            Set(ByVal value As String)
                If (Not Object.Equals(_leaveReasonDsc, value)) Then
                    ChangeTracker.RecordOriginalValue("LeaveReasonDsc", _leaveReasonDsc)
                    _leaveReasonDsc = value
                    OnPropertyChanged("LeaveReasonDsc")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Part is one of the eight properties missing from GetDataboundProperties, along with
        ''' PupilId, GroupName, StartDate, SubjectDsc, GroupId, GroupMemberID and AreaDsc.
        ''' </summary>
        Private _part As String
        <DataMember()>
        Public Property Part As String
            Get
                Return _part
            End Get
            Set(ByVal value As String)
                If (Not Object.Equals(_part, value)) Then
                    ChangeTracker.RecordOriginalValue("Part", _part)
                    _part = value
                    OnPropertyChanged("Part")
                End If
            End Set
        End Property

        Private _subjectDsc As String
        <DataMember()>
        Public Property SubjectDsc As String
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
        <DataMember()>
        Public Property RemissionDsc As String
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

        Private _payerRemission As String
        <DataMember()>
        Public Property PayerRemission As String
            Get
                Return _payerRemission
            End Get
            Set(ByVal value As String)
                If (Not Object.Equals(_payerRemission, value)) Then
                    ChangeTracker.RecordOriginalValue("PayerRemission", _payerRemission)
                    _payerRemission = value
                    OnPropertyChanged("PayerRemission")
                End If
            End Set
        End Property

        Private _activityRateDsc As String
        <DataMember()>
        Public Property ActivityRateDsc As String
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

        ''' <summary>
        ''' The BillingFromDate and BillingToDate pair are independent nullable values; neither
        ''' setter checks them against each other, so either one may be empty and the from value may
        ''' come after the to value.
        ''' </summary>
        Private _billingFromDate As Nullable(Of DateTime)
        <DataMember()>
        Public Property BillingFromDate As Nullable(Of DateTime)
            Get
                Return _billingFromDate
            End Get
            Set(ByVal value As Nullable(Of DateTime))
                If (Not Object.Equals(_billingFromDate, value)) Then
                    ChangeTracker.RecordOriginalValue("BillingFromDate", _billingFromDate)
                    _billingFromDate = value
                    OnPropertyChanged("BillingFromDate")
                End If
            End Set
        End Property

        Private _billingToDate As Nullable(Of DateTime)
        <DataMember()>
        Public Property BillingToDate As Nullable(Of DateTime)
            Get
                Return _billingToDate
            End Get
            Set(ByVal value As Nullable(Of DateTime))
                If (Not Object.Equals(_billingToDate, value)) Then
                    ChangeTracker.RecordOriginalValue("BillingToDate", _billingToDate)
                    _billingToDate = value
                    OnPropertyChanged("BillingToDate")
                End If
            End Set
        End Property

        ''' <summary>
        ''' GroupId is a non-nullable Guid; until it is assigned it holds Guid.Empty, which is still
        ''' a real value as far as the equality check in the setter is concerned.
        ''' </summary>
        Private _groupId As Guid
        <DataMember()>
        Public Property GroupId As Guid
            Get
                Return _groupId
            End Get
            Set(ByVal value As Guid)
                If (Not Object.Equals(_groupId, value)) Then
                    ChangeTracker.RecordOriginalValue("GroupId", _groupId)
                    _groupId = value
                    OnPropertyChanged("GroupId")
                End If
            End Set
        End Property

        Private _billingPeriodDsc As String
        <DataMember()>
        Public Property BillingPeriodDsc As String
            Get
                Return _billingPeriodDsc
            End Get
            Set(ByVal value As String)
                If (Not Object.Equals(_billingPeriodDsc, value)) Then
                    ChangeTracker.RecordOriginalValue("BillingPeriodDsc", _billingPeriodDsc)
                    _billingPeriodDsc = value
                    OnPropertyChanged("BillingPeriodDsc")
                End If
            End Set
        End Property

        ''' <summary>
        ''' The nullable Int32 setters compare by value in the same way: changing PeriodNo from 3 to
        ''' 3 does nothing, while changing it from Nothing to 0 is a change.
        ''' </summary>
        Private _periodNo As Nullable(Of Int32)
        <DataMember()>
        Public Property PeriodNo As Nullable(Of Int32)
            Get
                Return _periodNo
            End Get
            Set(ByVal value As Nullable(Of Int32))
                If (Not Object.Equals(_periodNo, value)) Then
                    ChangeTracker.RecordOriginalValue("PeriodNo", _periodNo)
                    _periodNo = value
                    OnPropertyChanged("PeriodNo")
                End If
            End Set
        End Property

        Private _periodYear As Nullable(Of Int32)
        <DataMember()>
        Public Property PeriodYear As Nullable(Of Int32)
            Get
                Return _periodYear
            End Get
            Set(ByVal value As Nullable(Of Int32))
                If (Not Object.Equals(_periodYear, value)) Then
                    ChangeTracker.RecordOriginalValue("PeriodYear", _periodYear)
                    _periodYear = value
                    OnPropertyChanged("PeriodYear")
                End If
            End Set
        End Property

        ''' <summary>
        ''' This setter and the other Nullable(Of Guid) setters treat Nothing and Guid.Empty as
        ''' different values, so replacing one with the other marks the record Modified.
        ''' </summary>
        Private _groupMemberBillingPeriod As Nullable(Of Guid)
        <DataMember()>
        Public Property GroupMemberBillingPeriod As Nullable(Of Guid)
            Get
                Return _groupMemberBillingPeriod
            End Get
            Set(ByVal value As Nullable(Of Guid))
                If (Not Object.Equals(_groupMemberBillingPeriod, value)) Then
                    ChangeTracker.RecordOriginalValue("GroupMemberBillingPeriod", _groupMemberBillingPeriod)
                    _groupMemberBillingPeriod = value
                    OnPropertyChanged("GroupMemberBillingPeriod")
                End If
            End Set
        End Property

        ''' <summary>
        ''' GroupMemberID is non-nullable, unlike the Nullable(Of Guid) reference fields around it.
        ''' </summary>
        Private _groupMemberID As Guid
        <DataMember()>
        Public Property GroupMemberID As Guid
            Get
                Return _groupMemberID
            End Get
            Set(ByVal value As Guid)
                If (Not Object.Equals(_groupMemberID, value)) Then
                    ChangeTracker.RecordOriginalValue("GroupMemberID", _groupMemberID)
                    _groupMemberID = value
                    OnPropertyChanged("GroupMemberID")
                End If
            End Set
        End Property

        Private _coachRoute As Nullable(Of Guid)
        <DataMember()>
        Public Property CoachRoute As Nullable(Of Guid)
            Get
                Return _coachRoute
            End Get
            Set(ByVal value As Nullable(Of Guid))
                If (Not Object.Equals(_coachRoute, value)) Then
                    ChangeTracker.RecordOriginalValue("CoachRoute", _coachRoute)
                    _coachRoute = value
                    OnPropertyChanged("CoachRoute")
                End If
            End Set
        End Property

        Private _coachRouteDsc As String
        <DataMember()>
        Public Property CoachRouteDsc As String
            Get
                Return _coachRouteDsc
            End Get
            Set(ByVal value As String)
                If (Not Object.Equals(_coachRouteDsc, value)) Then
                    ChangeTracker.RecordOriginalValue("CoachRouteDsc", _coachRouteDsc)
                    _coachRouteDsc = value
                    OnPropertyChanged("CoachRouteDsc")
                End If
            End Set
        End Property

        Private _coachRouteStop As Nullable(Of Guid)
        <DataMember()>
        Public Property CoachRouteStop As Nullable(Of Guid)
            Get
                Return _coachRouteStop
            End Get
            Set(ByVal value As Nullable(Of Guid))
                If (Not Object.Equals(_coachRouteStop, value)) Then
                    ChangeTracker.RecordOriginalValue("CoachRouteStop", _coachRouteStop)
                    _coachRouteStop = value
                    OnPropertyChanged("CoachRouteStop")
                End If
            End Set
        End Property

        Private _coachRouteStopDsc As String
        <DataMember()>
        Public Property CoachRouteStopDsc As String
            Get
                Return _coachRouteStopDsc
            End Get
            Set(ByVal value As String)
                If (Not Object.Equals(_coachRouteStopDsc, value)) Then
                    ChangeTracker.RecordOriginalValue("CoachRouteStopDsc", _coachRouteStopDsc)
                    _coachRouteStopDsc = value
                    OnPropertyChanged("CoachRouteStopDsc")
                End If
            End Set
        End Property

        ''' <summary>
        ''' The stop number is stored exactly as it is given; the setter does not check its range or
        ''' its relation to CoachRouteStop.
        ''' </summary>
        Private _coachRouteStopNo As Nullable(Of Int32)
        <DataMember()>
        Public Property CoachRouteStopNo As Nullable(Of Int32)
            Get
                Return _coachRouteStopNo
            End Get
            Set(ByVal value As Nullable(Of Int32))
                If (Not Object.Equals(_coachRouteStopNo, value)) Then
                    ChangeTracker.RecordOriginalValue("CoachRouteStopNo", _coachRouteStopNo)
                    _coachRouteStopNo = value
                    OnPropertyChanged("CoachRouteStopNo")
                End If
            End Set
        End Property

        ''' <summary>
        ''' The depart and return times are stored as full DateTime values, so values with the same
        ''' clock time on different days compare as different.
        ''' </summary>
        Private _coachRouteDepartTime As Nullable(Of DateTime)
        <DataMember()>
        Public Property CoachRouteDepartTime As Nullable(Of DateTime)
            Get
                Return _coachRouteDepartTime
            End Get
            Set(ByVal value As Nullable(Of DateTime))
                If (Not Object.Equals(_coachRouteDepartTime, value)) Then
                    ChangeTracker.RecordOriginalValue("CoachRouteDepartTime", _coachRouteDepartTime)
                    _coachRouteDepartTime = value
                    OnPropertyChanged("CoachRouteDepartTime")
                End If
            End Set
        End Property

        Private _coachRouteReturnTime As Nullable(Of DateTime)
        <DataMember()>
        Public Property CoachRouteReturnTime As Nullable(Of DateTime)
            Get
                Return _coachRouteReturnTime
            End Get
            Set(ByVal value As Nullable(Of DateTime))
                If (Not Object.Equals(_coachRouteReturnTime, value)) Then
                    ChangeTracker.RecordOriginalValue("CoachRouteReturnTime", _coachRouteReturnTime)
                    _coachRouteReturnTime = value
                    OnPropertyChanged("CoachRouteReturnTime")
                End If
            End Set
        End Property

        ''' <summary>
        ''' The Debtor id and the debtor name, address and contact strings below are separate
        ''' members with no link enforced between them; setting Debtor does not refresh DebtorName
        ''' or the other debtor fields.
        ''' </summary>
        Private _debtor As Nullable(Of Guid)
        <DataMember()>
        Public Property Debtor As Nullable(Of Guid)
            Get
                Return _debtor
            End Get
            Set(ByVal value As Nullable(Of Guid))
                If (Not Object.Equals(_debtor, value)) Then
                    ChangeTracker.RecordOriginalValue("Debtor", _debtor)
                    _debtor = value
                    OnPropertyChanged("Debtor")
                End If
            End Set
        End Property

        Private _debtorName As String
        <DataMember()>
        Public Property DebtorName As String
            Get
                Return _debtorName
            End Get
            Set(ByVal value As String)
                If (Not Object.Equals(_debtorName, value)) Then
                    ChangeTracker.RecordOriginalValue("DebtorName", _debtorName)
                    _debtorName = value
                    OnPropertyChanged("DebtorName")
                End If
            End Set
        End Property

        Private _debtorAddressLine1 As String
        <DataMember()>
        Public Property DebtorAddressLine1 As String
            Get
                Return _debtorAddressLine1
            End Get
            Set(ByVal value As String)
                If (Not Object.Equals(_debtorAddressLine1, value)) Then
                    ChangeTracker.RecordOriginalValue("DebtorAddressLine1", _debtorAddressLine1)
                    _debtorAddressLine1 = value
                    OnPropertyChanged("DebtorAddressLine1")
                End If
            End Set
        End Property

        Private _debtorAddressLine2 As String
        <DataMember()>
        Public Property DebtorAddressLine2 As String
            Get
                Return _debtorAddressLine2
            End Get
            Set(ByVal value As String)
                If (Not Object.Equals(_debtorAddressLine2, value)) Then
                    ChangeTracker.RecordOriginalValue("DebtorAddressLine2", _debtorAddressLine2)
                    _debtorAddressLine2 = value
                    OnPropertyChanged("DebtorAddressLine2")
                End If
            End Set
        End Property

        Private _debtorTown As String
        <DataMember()>
        Public Property DebtorTown As String
            Get
                Return _debtorTown
            End Get
            Set(ByVal value As String)
                If (Not Object.Equals(_debtorTown, value)) Then
                    ChangeTracker.RecordOriginalValue("DebtorTown", _debtorTown)
                    _debtorTown = value
                    OnPropertyChanged("DebtorTown")
                End If
            End Set
        End Property

        Private _debtorCounty As String
        <DataMember()>
        Public Property DebtorCounty As String
            Get
                Return _debtorCounty
            End Get
            Set(ByVal value As String)
                If (Not Object.Equals(_debtorCounty, value)) Then
                    ChangeTracker.RecordOriginalValue("DebtorCounty", _debtorCounty)
                    _debtorCounty = value
                    OnPropertyChanged("DebtorCounty")
                End If
            End Set
        End Property

        Private _debtorPostCode As String
        <DataMember()>
        Public Property DebtorPostCode As String
            Get
                Return _debtorPostCode
            End Get
            Set(ByVal value As String)
                If (Not Object.Equals(_debtorPostCode, value)) Then
                    ChangeTracker.RecordOriginalValue("DebtorPostCode", _debtorPostCode)
                    _debtorPostCode = value
                    OnPropertyChanged("DebtorPostCode")
                End If
            End Set
        End Property

        Private _debtorLandLine1 As String
        <DataMember()>
        Public Property DebtorLandLine1 As String
            Get
                Return _debtorLandLine1
            End Get
            Set(ByVal value As String)
                If (Not Object.Equals(_debtorLandLine1, value)) Then
                    ChangeTracker.RecordOriginalValue("DebtorLandLine1", _debtorLandLine1)
                    _debtorLandLine1 = value
                    OnPropertyChanged("DebtorLandLine1")
                End If
            End Set
        End Property

        Private _debtorMobile1 As String
        <DataMember()>
        Public Property DebtorMobile1 As String
            Get
                Return _debtorMobile1
            End Get
            Set(ByVal value As String)
                If (Not Object.Equals(_debtorMobile1, value)) Then
                    ChangeTracker.RecordOriginalValue("DebtorMobile1", _debtorMobile1)
                    _debtorMobile1 = value
                    OnPropertyChanged("DebtorMobile1")
                End If
            End Set
        End Property

        Private _debtorEmail As String
        <DataMember()>
        Public Property DebtorEmail As String
            Get
                Return _debtorEmail
            End Get
            Set(ByVal value As String)
                If (Not Object.Equals(_debtorEmail, value)) Then
                    ChangeTracker.RecordOriginalValue("DebtorEmail", _debtorEmail)
                    _debtorEmail = value
                    OnPropertyChanged("DebtorEmail")
                End If
            End Set
        End Property

        ''' <summary>
        ''' The invoice id and number are set independently, and either one may be Nothing while the
        ''' other holds a value.
        ''' </summary>
        Private _invoiceTransID As Nullable(Of Guid)
        <DataMember()>
        Public Property InvoiceTransID As Nullable(Of Guid)
            Get
                Return _invoiceTransID
            End Get
            Set(ByVal value As Nullable(Of Guid))
                If (Not Object.Equals(_invoiceTransID, value)) Then
                    ChangeTracker.RecordOriginalValue("InvoiceTransID", _invoiceTransID)
                    _invoiceTransID = value
                    OnPropertyChanged("InvoiceTransID")
                End If
            End Set
        End Property

        Private _invoiceTransNo As Nullable(Of Int32)
        <DataMember()>
        Public Property InvoiceTransNo As Nullable(Of Int32)
            Get
                Return _invoiceTransNo
            End Get
            Set(ByVal value As Nullable(Of Int32))
                If (Not Object.Equals(_invoiceTransNo, value)) Then
                    ChangeTracker.RecordOriginalValue("InvoiceTransNo", _invoiceTransNo)
                    _invoiceTransNo = value
                    OnPropertyChanged("InvoiceTransNo")
                End If
            End Set
        End Property

        ''' <summary>
        ''' AreaDsc is the last data member and, like the other seven excluded properties, does not
        ''' appear in GetDataboundProperties.
        ''' </summary>
        Private _areaDsc As String
        <DataMember()>
        Public Property AreaDsc As String
            Get
                Return _areaDsc
            End Get
            Set(ByVal value As String)
                If (Not Object.Equals(_areaDsc, value)) Then
                    ChangeTracker.RecordOriginalValue("AreaDsc", _areaDsc)
                    _areaDsc = value
                    OnPropertyChanged("AreaDsc")
                End If
            End Set
        End Property

#End Region

#Region "Change Tracking"

        ''' <summary>
        ''' State rule: Unchanged or Modified becomes Modified, while Added and Deleted stay as they
        ''' are. A new record therefore stays Added however often it is edited, and a deleted record
        ''' is not brought back to Modified by a late property assignment.
        ''' </summary>
        Protected Overridable Sub OnPropertyChanged(propertyName As String)
            If ((Me.ChangeTracker.State <> ObjectState.Added) _
                        AndAlso (Me.ChangeTracker.State <> ObjectState.Deleted)) Then
                Me.ChangeTracker.State = ObjectState.Modified
            End If
            ' The event is raised after the state update, so a handler that reads
            ' ChangeTracker.State already sees Modified.
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' Raises the same PropertyChanged event but leaves the tracker state alone, for
        ''' notifications that should not mark the record Modified.
        ''' </summary>
        Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' The event is Private but implements the interface member, so it can only be subscribed
        ''' to through an INotifyPropertyChanged reference, which is how binding clients attach.
        ''' </summary>
        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' NonSerialized only affects the formatter path enabled by Serializable.
        ''' DataContractSerializer ignores this field and writes the tracker through the
        ''' ChangeTracker property, which is marked as a DataMember.
        ''' </summary>
        <NonSerialized()>
        Private _changeTracker As ObjectChangeTracker
        <DataMember()>
        Public Property ChangeTracker As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get
                ' The getter never returns Nothing: if the tracker was never set, or was set to
                ' Nothing, a new one is created and subscribed on the next read.
                If _changeTracker Is Nothing Then
                    _changeTracker = New ObjectChangeTracker()
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                Return _changeTracker
            End Get
            Set(value As ObjectChangeTracker)
                ' The handler is removed from the outgoing tracker before the swap, so it can no
                ' longer call into this object. Assigning the same tracker again therefore removes
                ' and re-adds the handler, leaving one subscription rather than two.
                If _changeTracker IsNot Nothing Then
                    RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                _changeTracker = value
                ' Setting the tracker to Nothing leaves nothing subscribed; the next read of the
                ' property creates a fresh tracker.
                If _changeTracker IsNot Nothing Then
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
            End Set
        End Property

        ''' <summary>
        ''' Reacts only to a transition into Deleted; moves to any other state pass through without
        ''' any effect here.
        ''' </summary>
        Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
            If e.NewState = ObjectState.Deleted Then
                ClearNavigationProperties()
            End If
        End Sub

#End Region

#Region "Serialization"

        Private _isDeserializing As Boolean
        ''' <summary>
        ''' The setter is Private, so only the two serialization callbacks below change the flag,
        ''' while derived classes can still read it.
        ''' </summary>
        Protected Property IsDeserializing As Boolean
            Get
                Return _isDeserializing
            End Get
            Private Set(value As Boolean)
                _isDeserializing = value
            End Set
        End Property

        ''' <summary>
        ''' Runs before any member is populated, so code that checks IsDeserializing while the data
        ''' members are being assigned sees True.
        ''' </summary>
        <OnDeserializing()>
        Public Sub OnDeserializingMethod(context As StreamingContext)
            IsDeserializing = True
        End Sub

        <OnDeserialized()>
        Public Sub OnDeserializedMethod(context As StreamingContext)
            ' The property setters still run their full change-tracking path while the object is
            ' being deserialized; clearing the flag here marks the point where that phase is over.
            IsDeserializing = False
            ' Reading ChangeTracker here also creates a tracker if the incoming data carried none,
            ' so every deserialized instance ends up with tracking enabled.
            ChangeTracker.ChangeTrackingEnabled = True
        End Sub

#End Region

#Region "Helper Methods"

        Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
            Return Me._pupilId
        End Function

        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Dim strToken As String = ""
            Return strToken
        End Function

        ''' <summary>
        ''' A new list is built on every call, so a caller can change the result without affecting
        ''' later calls. It holds 30 names in declaration order and leaves out the 8 identifier and
        ''' group fields listed beside Part.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            Dim lstProperties As New List(Of String)
            lstProperties.Add("FinishDate")
            lstProperties.Add("LeaveReasonDsc")
            lstProperties.Add("RemissionDsc")
            lstProperties.Add("PayerRemission")
            lstProperties.Add("ActivityRateDsc")
            lstProperties.Add("BillingFromDate")
            lstProperties.Add("BillingToDate")
            lstProperties.Add("BillingPeriodDsc")
            lstProperties.Add("PeriodNo")
            lstProperties.Add("PeriodYear")
            lstProperties.Add("GroupMemberBillingPeriod")
            lstProperties.Add("CoachRoute")
            lstProperties.Add("CoachRouteDsc")
            lstProperties.Add("CoachRouteStop")
            lstProperties.Add("CoachRouteStopDsc")
            lstProperties.Add("CoachRouteStopNo")
            lstProperties.Add("CoachRouteDepartTime")
            lstProperties.Add("CoachRouteReturnTime")
            lstProperties.Add("Debtor")
            lstProperties.Add("DebtorName")
            lstProperties.Add("DebtorAddressLine1")
            lstProperties.Add("DebtorAddressLine2")
            lstProperties.Add("DebtorTown")
            lstProperties.Add("DebtorCounty")
            lstProperties.Add("DebtorPostCode")
            lstProperties.Add("DebtorLandLine1")
            lstProperties.Add("DebtorMobile1")
            lstProperties.Add("DebtorEmail")
            lstProperties.Add("InvoiceTransID")
            lstProperties.Add("InvoiceTransNo")
            Return lstProperties
        End Function

        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
            Dim fkProp As String = ForeignKeyPropertyName.ToLower
            Return Nothing
        End Function

        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Dim strPlural As String = ""
            Return strPlural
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
        ''' Does nothing in this class; HandleObjectStateChanging calls it when the tracker moves to
        ''' Deleted, and derived classes can override it to add work that must happen at that point.
        ''' </summary>
        Protected Overridable Sub ClearNavigationProperties()
        End Sub

        ''' <summary>
        ''' Copies every DataMember, including the ChangeTracker with its current state. The copy
        ''' has no PropertyChanged subscribers because the event is not a data member.
        ''' OnDeserializedMethod runs on the copy, so tracking is enabled on it.
        ''' </summary>
        Public Function [Clone]() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            Dim dcs As New System.Runtime.Serialization.DataContractSerializer(GetType(vwPupilGroupMembership))
            Using ms As New System.IO.MemoryStream
                dcs.WriteObject(ms, Me)
                ' The stream has to be rewound after writing, because ReadObject reads from the
                ' current position, which would otherwise be at the end of the stream.
                ms.Position = 0
                Return DirectCast(dcs.ReadObject(ms), vwPupilGroupMembership)
            End Using
        End Function

#End Region

    End Class

End Namespace
