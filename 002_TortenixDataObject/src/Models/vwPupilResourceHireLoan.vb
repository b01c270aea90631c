' Describes one hire or loan of a resource to a pupil, together with the rate descriptions, the
' key dates, the debtor's contact details and any remission, as a data-contract entity that tracks
' its own edits. Each property setter runs the same sequence: compare with Object.Equals, give the
' old value to the shared ObjectChangeTracker, store the new value, then call OnPropertyChanged,
' which moves the tracker to Modified unless it is Added or Deleted and raises PropertyChanged.
' The tracker is created lazily and calls HandleObjectStateChanging when it changes state.
' GetDataboundProperties names the subset of properties exposed for binding. Clone copies the
' entity through a DataContractSerializer round trip.
Imports System
Imports System.Data.Entity
Imports System.Data.Entity.Infrastructure
Imports System.Runtime.Serialization
Imports System.ServiceModel
Imports Tortenix.Manager.DataObject
Imports System.ComponentModel

Namespace Models
    ''' <summary>
    ''' IsReference:=True keeps object identity during DataContractSerializer runs, so a shared
    ''' instance is restored once rather than duplicated.
    ''' </summary>
    <Serializable()>
    <DataContract(IsReference:=True)>
    Public Class vwPupilResourceHireLoan
        Implements IObjectWithChangeTracker
        Implements INotifyPropertyChanged

#Region "Primitive Properties"

        <DataMember()>
        Public Property ResourceID() As Guid
            Get
                Return _resourceID
            End Get
            Set(value As Guid)
                ' Guids are compared by value after boxing, so assigning the current ResourceID
                ' again records nothing and raises no event.
                If Not Object.Equals(_resourceID, value) Then
                    ' Records the value held before the assignment; moving this after the next
                    ' line would make the tracker store the new value as the original.
                    ChangeTracker.RecordOriginalValue("ResourceID", _resourceID)
                    _resourceID = value
                    ' Raised only after the field holds the new value, so listeners read the
                    ' updated ResourceID.
                    OnPropertyChanged("ResourceID")
                End If
            End Set
        End Property
        Private _resourceID As Guid

        <DataMember()>
        Public Property PupilID() As Guid
            Get
                Return _pupilID
            End Get
            Set(value As Guid)
                ' Uses the same compare, record, store and notify order as ResourceID, but PupilID
                ' is not part of EntityKey here, so changing it leaves EntityKey unchanged.
                If Not Object.Equals(_pupilID, value) Then
                    ChangeTracker.RecordOriginalValue("PupilID", _pupilID)
                    _pupilID = value
                    OnPropertyChanged("PupilID")
                End If
            End Set
        End Property
        Private _pupilID As Guid

        <DataMember()>
        Public Property RefID() As String
            Get
                Return _refID
            End Get
            Set(value As String)
                ' String equality is ordinal and case-sensitive: changing RefID from "r1" to "R1"
                ' is recorded as an edit.
                If Not Object.Equals(_refID, value) Then
                    ChangeTracker.RecordOriginalValue("RefID", _refID)
                    _refID = value
                    OnPropertyChanged("RefID")
                End If
            End Set
        End Property
        Private _refID As String

        <DataMember()>
        Public Property SerialNo() As String
            Get
                Return _serialNo
            End Get
            Set(value As String)
                If Not Object.Equals(_serialNo, value) Then
                    ChangeTracker.RecordOriginalValue("SerialNo", _serialNo)
                    _serialNo = value
                    OnPropertyChanged("SerialNo")
                End If
            End Set
        End Property
        Private _serialNo As String

        <DataMember()>
        Public Property DateProvided() As Nullable(Of Date)
            Get
                Return _dateProvided
            End Get
            Set(value As Nullable(Of Date))
                ' A Nullable(Of Date) with no value boxes to Nothing, so Object.Equals(Nothing,
                ' Nothing) is True and clearing an already empty DateProvided is ignored.
                If Not Object.Equals(_dateProvided, value) Then
                    ChangeTracker.RecordOriginalValue("DateProvided", _dateProvided)
                    _dateProvided = value
                    OnPropertyChanged("DateProvided")
                End If
            End Set
        End Property
        Private _dateProvided As Nullable(Of Date)

        <DataMember()>
        Public Property DateReturned() As Nullable(Of Date)
            Get
                Return _dateReturned
            End Get
            Set(value As Nullable(Of Date))
                ' Date equality compares the full tick count, so the same day with a different
                ' time of day counts as a change to DateReturned.
                If Not Object.Equals(_dateReturned, value) Then
                    ChangeTracker.RecordOriginalValue("DateReturned", _dateReturned)
                    _dateReturned = value
                    OnPropertyChanged("DateReturned")
                End If
            End Set
        End Property
        Private _dateReturned As Nullable(Of Date)

        <DataMember()>
        Public Property ResourceTypeDsc() As String
            Get
                Return _resourceTypeDsc
            End Get
            Set(value As String)
                ' Listed neither here nor in GetDataboundProperties, ResourceTypeDsc is still
                ' tracked like any other data member.
                If Not Object.Equals(_resourceTypeDsc, value) Then
                    ChangeTracker.RecordOriginalValue("ResourceTypeDsc", _resourceTypeDsc)
                    _resourceTypeDsc = value
                    OnPropertyChanged("ResourceTypeDsc")
                End If
            End Set
        End Property
        Private _resourceTypeDsc As String

        <DataMember()>
        Public Property ResourceGroupDsc() As String
            Get
                Return _resourceGroupDsc
            End Get
            Set(value As String)
                If Not Object.Equals(_resourceGroupDsc, value) Then
                    ChangeTracker.RecordOriginalValue("ResourceGroupDsc", _resourceGroupDsc)
                    _resourceGroupDsc = value
                    OnPropertyChanged("ResourceGroupDsc")
                End If
            End Set
        End Property
        Private _resourceGroupDsc As String

        <DataMember()>
        Public Property ActivityRateDsc() As String
            Get
                Return _activityRateDsc
            End Get
            Set(value As String)
                If Not Object.Equals(_activityRateDsc, value) Then
                    ChangeTracker.RecordOriginalValue("ActivityRateDsc", _activityRateDsc)
                    _activityRateDsc = value
                    OnPropertyChanged("ActivityRateDsc")
                End If
            End Set
        End Property
        Private _activityRateDsc As String

        <DataMember()>
        Public Property ActivityRateShortDsc() As String
            Get
                Return _activityRateShortDsc
            End Get
            Set(value As String)
                If Not Object.Equals(_activityRateShortDsc, value) Then
                    ChangeTracker.RecordOriginalValue("ActivityRateShortDsc", _activityRateShortDsc)
                    _activityRateShortDsc = value
                    OnPropertyChanged("ActivityRateShortDsc")
                End If
            End Set
        End Property
        Private _activityRateShortDsc As String

        <DataMember()>
        Public Property DateReturnDue() As Nullable(Of Date)
            Get
                Return _dateReturnDue
            End Get
            Set(value As Nullable(Of Date))
                ' Moving DateReturnDue between no value and a value is always a change, because a
                ' boxed empty Nullable is Nothing and never equals a boxed Date.
                If Not Object.Equals(_dateReturnDue, value) Then
                    ChangeTracker.RecordOriginalValue("DateReturnDue", _dateReturnDue)
                    _dateReturnDue = value
                    OnPropertyChanged("DateReturnDue")
                End If
            End Set
        End Property
        Private _dateReturnDue As Nullable(Of Date)

        <DataMember()>
        Public Property HireID() As Guid
            Get
                Return _hireID
            End Get
            Set(value As Guid)
                ' On a new instance HireID already holds Guid.Empty, so setting it to Guid.Empty
                ' does not reach the tracker or raise PropertyChanged.
                If Not Object.Equals(_hireID, value) Then
                    ChangeTracker.RecordOriginalValue("HireID", _hireID)
                    _hireID = value
                    OnPropertyChanged("HireID")
                End If
            End Set
        End Property
        Private _hireID As Guid

        <DataMember()>
        Public Property ResourceHireLoanRequirement() As Guid
            Get
                Return _resourceHireLoanRequirement
            End Get
            Set(value As Guid)
                ' A plain Guid, not Nullable, so the field always holds a value and an unset link
                ' reads as Guid.Empty.
                If Not Object.Equals(_resourceHireLoanRequirement, value) Then
                    ChangeTracker.RecordOriginalValue("ResourceHireLoanRequirement", _resourceHireLoanRequirement)
                    _resourceHireLoanRequirement = value
                    OnPropertyChanged("ResourceHireLoanRequirement")
                End If
            End Set
        End Property
        Private _resourceHireLoanRequirement As Guid

        <DataMember()>
        Public Property ResourceHireLoanAssignment() As Guid
            Get
                Return _resourceHireLoanAssignment
            End Get
            Set(value As Guid)
                If Not Object.Equals(_resourceHireLoanAssignment, value) Then
                    ChangeTracker.RecordOriginalValue("ResourceHireLoanAssignment", _resourceHireLoanAssignment)
                    _resourceHireLoanAssignment = value
                    OnPropertyChanged("ResourceHireLoanAssignment")
                End If
            End Set
        End Property
        Private _resourceHireLoanAssignment As Guid

        <DataMember()>
        Public Property Hire_Loan() As String
            Get
                Return _hire_Loan
            End Get
            Set(value As String)
                ' The property name keeps its underscore, and the string passed to the tracker and
                ' to PropertyChanged must match it exactly, as must the entry in
                ' GetDataboundProperties.
                If Not Object.Equals(_hire_Loan, value) Then
                    ChangeTracker.RecordOriginalValue("Hire_Loan", _hire_Loan)
                    _hire_Loan = value
                    OnPropertyChanged("Hire_Loan")
                End If
            End Set
        End Property
        Private _hire_Loan As String

        <DataMember()>
        Public Property Debtor() As Nullable(Of Guid)
            Get
                Return _debtor
            End Get
            Set(value As Nullable(Of Guid))
                ' Debtor is Nullable(Of Guid), so no value and Guid.Empty are different states:
                ' changing from no value to Guid.Empty compares Nothing with a boxed Guid and is
                ' recorded as an edit.
                If Not Object.Equals(_debtor, value) Then
                    ChangeTracker.RecordOriginalValue("Debtor", _debtor)
                    _debtor = value
                    OnPropertyChanged("Debtor")
                End If
            End Set
        End Property
        Private _debtor As Nullable(Of Guid)

        <DataMember()>
        Public Property DebtorName() As String
            Get
                Return _debtorName
            End Get
            Set(value As String)
                ' Ordinal comparison, so a change that only alters letter case or trailing spaces
                ' in DebtorName still marks the entity Modified.
                If Not Object.Equals(_debtorName, value) Then
                    ChangeTracker.RecordOriginalValue("DebtorName", _debtorName)
                    _debtorName = value
                    OnPropertyChanged("DebtorName")
                End If
            End Set
        End Property
        Private _debtorName As String

        <DataMember()>
        Public Property DebtorAddressLine1() As String
            Get
                Return _debtorAddressLine1
            End Get
            Set(value As String)
                If Not Object.Equals(_debtorAddressLine1, value) Then
                    ChangeTracker.RecordOriginalValue("DebtorAddressLine1", _debtorAddressLine1)
                    _debtorAddressLine1 = value
                    OnPropertyChanged("DebtorAddressLine1")
                End If
            End Set
        End Property
        Private _debtorAddressLine1 As String

        <DataMember()>
        Public Property DebtorAddressLine2() As String
            Get
                Return _debtorAddressLine2
            End Get
            Set(value As String)
                If Not Object.Equals(_debtorAddressLine2, value) Then
                    ChangeTracker.RecordOriginalValue("DebtorAddressLine2", _debtorAddressLine2)
                    _debtorAddressLine2 = value
                    OnPropertyChanged("DebtorAddressLine2")
                End If
            End Set
        End Property
        Private _debtorAddressLine2 As String

        <DataMember()>
        Public Property DebtorTown() As String
            Get
                Return _debtorTown
            End Get
            Set(value As String)
                If Not Object.Equals(_debtorTown, value) Then
                    ChangeTracker.RecordOriginalValue("DebtorTown", _debtorTown)
                    _debtorTown = value
                    OnPropertyChanged("DebtorTown")
                End If
            End Set
        End Property
        Private _debtorTown As String

        <DataMember()>
        Public Property DebtorCounty() As String
            Get
                Return _debtorCounty
            End Get
            Set(value As String)
                If Not Object.Equals(_debtorCounty, value) Then
                    ChangeTracker.RecordOriginalValue("DebtorCounty", _debtorCounty)
                    _debtorCounty = value
                    OnPropertyChanged("DebtorCounty")
                End If
            End Set
        End Property
        Private _debtorCounty As String

        <DataMember()>
        Public Property DebtorPostCode() As String
            Get
                Return _debtorPostCode
            End Get
            Set(value As String)
                ' The value is stored as given, with no trimming or case folding, so "ab1" and
                ' "AB1" are different post codes here.
                If Not Object.Equals(_debtorPostCode, value) Then
                    ChangeTracker.RecordOriginalValue("DebtorPostCode", _debtorPostCode)
                    _debtorPostCode = value
                    OnPropertyChanged("DebtorPostCode")
                End If
            End Set
        End Property
        Private _debtorPostCode As String

        <DataMember()>
        Public Property DebtorLandLine1() As String
            Get
                Return _debtorLandLine1
            End Get
            Set(value As String)
                If Not Object.Equals(_debtorLandLine1, value) Then
                    ChangeTracker.RecordOriginalValue("DebtorLandLine1", _debtorLandLine1)
                    _debtorLandLine1 = value
                    OnPropertyChanged("DebtorLandLine1")
                End If
            End Set
        End Property
        Private _debtorLandLine1 As String

        <DataMember()>
        Public Property DebtorMobile1() As String
            Get
                Return _debtorMobile1
            End Get
            Set(value As String)
                If Not Object.Equals(_debtorMobile1, value) Then
                    ChangeTracker.RecordOriginalValue("DebtorMobile1", _debtorMobile1)
                    _debtorMobile1 = value
                    OnPropertyChanged("DebtorMobile1")
                End If
            End Set
        End Property
        Private _debtorMobile1 As String

        <DataMember()>
        Public Property DebtorEmail() As String
            Get
                Return _debtorEmail
            End Get
            Set(value As String)
                If Not Object.Equals(_debtorEmail, value) Then
                    ChangeTracker.RecordOriginalValue("DebtorEmail", _debtorEmail)
                    _debtorEmail = value
                    OnPropertyChanged("DebtorEmail")
                End If
            End Set
        End Property
        Private _debtorEmail As String

        <DataMember()>
        Public Property Remission() As Nullable(Of Guid)
            Get
                Return _remission
            End Get
            Set(value As Nullable(Of Guid))
                ' Behaves like Debtor: no value and Guid.Empty are different, and only a real
                ' difference reaches the tracker.
                If Not Object.Equals(_remission, value) Then
                    ChangeTracker.RecordOriginalValue("Remission", _remission)
                    _remission = value
                    OnPropertyChanged("Remission")
                End If
            End Set
        End Property
        Private _remission As Nullable(Of Guid)

        <DataMember()>
        Public Property RemissionDsc() As String
            Get
                Return _remissionDsc
            End Get
            Set(value As String)
                ' RemissionDsc is a data member but is left out of GetDataboundProperties.
                If Not Object.Equals(_remissionDsc, value) Then
                    ChangeTracker.RecordOriginalValue("RemissionDsc", _remissionDsc)
                    _remissionDsc = value
                    OnPropertyChanged("RemissionDsc")
                End If
            End Set
        End Property
        Private _remissionDsc As String

        <DataMember()>
        Public Property HireNotes() As String
            Get
                Return _hireNotes
            End Get
            Set(value As String)
                ' HireNotes is tracked and serialized but is left out of GetDataboundProperties.
                If Not Object.Equals(_hireNotes, value) Then
                    ChangeTracker.RecordOriginalValue("HireNotes", _hireNotes)
                    _hireNotes = value
                    OnPropertyChanged("HireNotes")
                End If
            End Set
        End Property
        Private _hireNotes As String

#End Region

#Region "Property Change Notification"

        Protected Overridable Overloads Sub OnPropertyChanged(propertyName As String)
            ' Added and Deleted are preserved, so editing a newly added loan leaves it Added;
            ' Unchanged or Modified become Modified.
            If Me.ChangeTracker.State <> ObjectState.Added AndAlso Me.ChangeTracker.State <> ObjectState.Deleted Then
                Me.ChangeTracker.State = ObjectState.Modified
            End If
            ' PropertyChanged is raised after the state update, so a listener that checks
            ' ChangeTracker.State already sees Modified.
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' Notifies listeners without changing the tracker state.
        ''' </summary>
        Protected Overridable Sub OnNavigationPropertyChanged(propertyName As [String])
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' Private, so handlers can be attached only through INotifyPropertyChanged.
        ''' </summary>
        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

#End Region

#Region "ObjectState"

        ''' <summary>
        ''' Gets or sets the change tracker for this entity. 
        ''' </summary>
        ''' <value>The current ChangeTracker object for Tracking Changes. </value>
        <DataMember()>
        Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get
                ' The tracker is created on first use, which also covers instances built by
                ' DataContractSerializer without running a constructor.
                If _changeTracker Is Nothing Then
                    _changeTracker = New ObjectChangeTracker()

                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                Return _changeTracker
            End Get
            Set(value As ObjectChangeTracker)
                ' Unsubscribing first means a replaced tracker stops calling
                ' HandleObjectStateChanging and the new one is hooked only once.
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
        ''' NonSerialized applies only to field-based binary serialization; the DataMember property
        ''' still carries the tracker through DataContractSerializer, including in Clone.
        ''' </summary>
        <NonSerialized()>
        Private _changeTracker As ObjectChangeTracker


        Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
            ' Only a transition to Deleted clears navigation properties; any other new state is
            ' ignored.
            If e.NewState = ObjectState.Deleted Then
                ClearNavigationProperties()
            End If
        End Sub

        ''' <summary>
        ''' temp till server objects can be used.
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
        Public Sub OnDeserializingMethod(context As StreamingContext)
            ' Set on the instance being restored before any of its data members are assigned.
            IsDeserializing = True
        End Sub

        ''' <summary>
        ''' temp till server objects can be used.
        ''' </summary>
        ''' <param name="context"></param>
        <OnDeserialized()>
        Public Sub OnDeserializedMethod(context As StreamingContext)
            IsDeserializing = False
            ' Tracking is enabled after every member, including ChangeTracker, has been restored,
            ' so only edits made after deserialization are recorded from here on.
            ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        ''' <summary>
        ''' Nulls out any entities that are tracked for relationships, which allows them to be garbage collected if not referenced by the application.
        ''' </summary>
        ''' <remarks></remarks>
        Protected Overridable Sub ClearNavigationProperties()

        End Sub

#End Region


#Region "Methods"

        Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
            ' The key is ResourceID alone; HireID and PupilID do not take part in it.
            Return Me.ResourceID
        End Function

        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return ""

        End Function

        ''' <summary>
        ''' Builds a new list on each call, so callers can change it freely.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            Dim oProperties As New List(Of String)
            ' Lists 17 of the 28 properties, from DateProvided to Remission; the identifiers,
            ' RefID, SerialNo, the resource type and group descriptions, RemissionDsc and
            ' HireNotes are left out.
            oProperties.Add("DateProvided")
            oProperties.Add("DateReturned")
            oProperties.Add("ActivityRateDsc")
            oProperties.Add("ActivityRateShortDsc")
            oProperties.Add("DateReturnDue")
            oProperties.Add("Hire_Loan")
            oProperties.Add("Debtor")
            oProperties.Add("DebtorName")
            oProperties.Add("DebtorAddressLine1")
            oProperties.Add("DebtorAddressLine2")
            oProperties.Add("DebtorTown")
            oProperties.Add("DebtorCounty")
            oProperties.Add("DebtorPostCode")
            oProperties.Add("DebtorLandLine1")
            oProperties.Add("DebtorMobile1")
            oProperties.Add("DebtorEmail")
            oProperties.Add("Remission")
            Return oProperties
        End Function

        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
            ' Lower-cased before matching; because the Select Case has no arms, Visual Basic
            ' returns Nothing for the Type result.
            Dim sPropertyName As String = ForeignKeyPropertyName.ToLower
            Select Case sPropertyName


            End Select
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
        End Function
#Enable Warning BC42105 ' Function doesn't return a value on all code paths

        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return ""
        End Function

        Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
            ' Has no Case arms, so the function returns False, the Boolean default, for any entity
            ' passed in.
            Select Case Entity.GetType


            End Select
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
        End Function
#Enable Warning BC42105 ' Function doesn't return a value on all code paths

        Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection


            ' Has no Case arms, so the function returns False for any entity passed in.
            Select Case Entity.GetType


            End Select
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
        End Function
#Enable Warning BC42105 ' Function doesn't return a value on all code paths

        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            ' Bound to vwPupilResourceHireLoan, so the copy is exactly this type with all of its
            ' data members.
            Dim oDataContractSerializer As New DataContractSerializer(GetType(vwPupilResourceHireLoan))
            Using ms As New System.IO.MemoryStream
                oDataContractSerializer.WriteObject(ms, Me)
                ' Rewinding is needed because WriteObject leaves the position at the end of the
                ' stream, where ReadObject would find no data.
                ms.Position = 0
                ' The result is a new instance restored from the stream, with its own
                ' ChangeTracker copy and the deserialization callbacks already run.
                Return CType(oDataContractSerializer.ReadObject(ms), vwPupilResourceHireLoan)
            End Using
        End Function

#End Region

    End Class
End Namespace
