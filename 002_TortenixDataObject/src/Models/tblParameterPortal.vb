' Holds one portal settings record (texts, links, logos, feature switches, an age range and a
' provision type link) as a self-tracking entity. Apart from ID, each scalar setter runs the same
' steps. It returns if the value is unchanged, passes the old value to
' ChangeTracker.RecordOriginalValue, stores the new one, then calls OnPropertyChanged, which marks
' the tracker Modified and raises PropertyChanged. FixuptblProvisionType keeps three things in
' step: the ProvisionType key, the tblProvisionType reference and the parent's tblParameterPortals
' list. Deserialization suspends that fixup and ends by enabling tracking, which Clone relies on.
#Region "Imports statements"

Imports System.ComponentModel
Imports System.IO
Imports System.Runtime.Serialization
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataObject
#End Region

Namespace Models

''' <summary>
''' IsReference=True makes DataContractSerializer write each object once and refer back to it after
''' that. This matters because FixuptblProvisionType puts this instance into its provision type's
''' tblParameterPortals, so the graph reached through tblProvisionType leads back here. Serializable
''' covers formatter-based serialization, where the NonSerialized field below is skipped. KnownType
''' registers tblProvisionType with the data contract serializer.
''' </summary>
<Serializable()> _
<DataContract(IsReference:=True)> _
<KnownType(GetType(tblProvisionType))>
Public Class tblParameterPortal
    Implements IObjectWithChangeTracker, INotifyPropertyChanged

    ''' <summary>
    ''' Entity key returned by EntityKey. It is Guid.Empty until assigned, and once tracking is on
    ''' the ID setter refuses to change it unless the state is Added.
    ''' </summary>
    Private _iD As Guid
    ''' <summary>
    ''' Raw image bytes; the class stores and serializes them but never inspects their contents.
    ''' </summary>
    Private _headerLogo As Byte()
    Private _footerLogo As Byte()
    Private _onlineTheme As Integer
    Private _lastSuccessfulSync As Date?
    Private _lastSyncStart As Date?
    Private _returnURL As String
    Private _offerDirectDebit As Boolean
    Private _helpURL As String
    Private _directDebitFormURL As String
    Private _title As String
    Private _registrationIntroText As String
    Private _applicationIntroText As String
    Private _privacyText As String
    Private _paymentText As String
    Private _termsandConditionsURL As String
    Private _requestEthnicity As Boolean
    Private _requestEmergencyContactNo As Boolean
    Private _offerAdultTuition As Boolean
    Private _activityNotesText As String
    Private _firstNameLabelText As String
    Private _addressLine1HelpText As String
    ''' <summary>
    ''' Foreign key of the provision type. Whenever a non-null tblProvisionType is assigned outside
    ''' deserialization, this is overwritten from that object's own ProvisionType.
    ''' </summary>
    Private _provisionType As Guid
    Private _requestRemissionInfo As Boolean
    Private _canAddPupils As Boolean
    Private _canChangeSessionDuration As Boolean
    Private _showStartASAP As Boolean
    Private _showStartNextTerm As Boolean
    Private _syncPupilMedicalAndDietaryNotes As Boolean
    Private _syncPupilContactDetail As Boolean
    Private _pupilReportsRequireAuthorisation As Boolean
    Private _showPaidIndicatorOnRegister As Boolean
    Private _requestConsentInfo As Boolean
    Private _displayTown As Boolean
    Private _showStartNextHalfTerm As Boolean
    Private _minAge As Integer
    Private _maxAge As Integer
    Private _requestFSM As Boolean
    Private _requestLAC As Boolean
    Private _requestSEN As Boolean
    Private _showMonetaryValues As Boolean
    Private _showParent2Details As Boolean
    Private _displaySENTickbox As Boolean
    Private _requestDisability As Boolean
    Private _schoolDsc As String
    Private _centreDsc As String
    Private _groupDsc As String
    Private _payerRegistrationText As String
    Private _pupilText As String
    Private _parentText As String
    Private _welcomeText As String
    Private _pupilDsc As String
    Private _includeBusinessAddressOnEmails As Boolean
    Private _includeBusinessTelNoOnEmails As Boolean
    Private _includeBusinessEmailOnEmails As Boolean
    Private _includeAdultPupils As Boolean
    Private _venueText As String
    Private _canAddPupilsFromWaitingList As Boolean
    Private _privacyCheckedByDefault As Boolean
    Private _requestAssessmentInformation As Boolean
    Private _showAssessmentOnManagersReports As Boolean
    Private _dDMandatory As Boolean
    Private _checkoutText As String
    Private _requestPupilSchool As Boolean
    Private _showOutstandingInvoices As Boolean
    Private _convertToProperCase As Boolean
    ''' <summary>
    ''' Navigation reference to the parent provision type. It is written only by the
    ''' tblProvisionType setter, so every change goes through the fixup.
    ''' </summary>
    Private _tblProvisionType As tblProvisionType

    ''' <summary>
    ''' Declared Private, so outside code subscribes through the INotifyPropertyChanged interface
    ''' rather than a member of the class. Both OnPropertyChanged and OnNavigationPropertyChanged
    ''' raise it.
    ''' </summary>
    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Excluded from formatter-based serialization. DataContractSerializer instead carries the
    ''' tracker through the ChangeTracker property, which is a DataMember.
    ''' </summary>
    <NonSerialized()>
    Private _changeTracker As ObjectChangeTracker
    ''' <summary>
    ''' True only between the OnDeserializing and OnDeserialized callbacks. While it is set,
    ''' FixuptblProvisionType returns at once and the ProvisionType setter leaves the navigation
    ''' reference alone.
    ''' </summary>
    Private _isDeserializing As Boolean

    ''' <summary>
    ''' All fields keep their defaults here (Guid.Empty, 0, False, Nothing), and no change tracker
    ''' exists until ChangeTracker is first read. DataContractSerializer creates instances without
    ''' running this constructor, so anything set here would be missing on deserialized and cloned
    ''' objects.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Returns the stored key directly, so a new entity reports Guid.Empty until ID is set.
    ''' </summary>
    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
        Return Me._iD
    End Function

    ''' <summary>
    ''' Returns the same fixed label for every instance. It does not include ID, so it cannot tell
    ''' two records apart.
    ''' </summary>
    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return "Parameter Portal"
    End Function

    ''' <summary>
    ''' Builds a fresh list on each call, so callers may alter it freely. It names 63 properties:
    ''' every scalar except the key ID and the two logo byte arrays, and not the tblProvisionType
    ''' navigation. Each entry must match the name its setter passes to RecordOriginalValue and
    ''' OnPropertyChanged, so a renamed property has to be changed in both places.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        Dim properties As New List(Of String)
        properties.Add("OnlineTheme")
        properties.Add("LastSuccessfulSync")
        properties.Add("LastSyncStart")
        properties.Add("ReturnURL")
        properties.Add("OfferDirectDebit")
        properties.Add("HelpURL")
        properties.Add("DirectDebitFormURL")
        properties.Add("Title")
        properties.Add("RegistrationIntroText")
        properties.Add("ApplicationIntroText")
        properties.Add("PrivacyText")
        properties.Add("PaymentText")
        properties.Add("TermsandConditionsURL")
        properties.Add("RequestEthnicity")
        properties.Add("RequestEmergencyContactNo")
        properties.Add("OfferAdultTuition")
        properties.Add("ActivityNotesText")
        properties.Add("FirstNameLabelText")
        properties.Add("AddressLine1HelpText")
        properties.Add("ProvisionType")
        properties.Add("RequestRemissionInfo")
        properties.Add("CanAddPupils")
        properties.Add("CanChangeSessionDuration")
        properties.Add("ShowStartASAP")
        properties.Add("ShowStartNextTerm")
        properties.Add("SyncPupilMedicalAndDietaryNotes")
        properties.Add("SyncPupilContactDetail")
        properties.Add("PupilReportsRequireAuthorisation")
        properties.Add("ShowPaidIndicatorOnRegister")
        properties.Add("RequestConsentInfo")
        properties.Add("DisplayTown")
        properties.Add("ShowStartNextHalfTerm")
        properties.Add("MinAge")
        properties.Add("MaxAge")
        properties.Add("RequestFSM")
        properties.Add("RequestLAC")
        properties.Add("RequestSEN")
        properties.Add("ShowMonetaryValues")
        properties.Add("ShowParent2Details")
        properties.Add("DisplaySENTickbox")
        properties.Add("RequestDisability")
        properties.Add("SchoolDsc")
        properties.Add("CentreDsc")
        properties.Add("GroupDsc")
        properties.Add("PayerRegistrationText")
        properties.Add("PupilText")
        properties.Add("ParentText")
        properties.Add("WelcomeText")
        properties.Add("PupilDsc")
        properties.Add("IncludeBusinessAddressOnEmails")
        properties.Add("IncludeBusinessTelNoOnEmails")
        properties.Add("IncludeBusinessEmailOnEmails")
        properties.Add("IncludeAdultPupils")
        properties.Add("VenueText")
        properties.Add("CanAddPupilsFromWaitingList")
        properties.Add("PrivacyCheckedByDefault")
        properties.Add("RequestAssessmentInformation")
        properties.Add("ShowAssessmentOnManagersReports")
        properties.Add("DDMandatory")
        properties.Add("CheckoutText")
        properties.Add("RequestPupilSchool")
        properties.Add("ShowOutstandingInvoices")
        properties.Add("ConvertToProperCase")
        Return properties
    End Function

    ''' <summary>
    ''' Maps a foreign-key property name to the entity type it points at, ignoring case.
    ''' "ProvisionType" or "PROVISIONTYPE" give tblProvisionType. Any other name gives Nothing,
    ''' including "tblProvisionType", which is the navigation rather than the key. A Nothing
    ''' argument throws NullReferenceException at ToLower.
    ''' </summary>
    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
        Select Case ForeignKeyPropertyName.ToLower()
            Case "provisiontype"
                Return GetType(tblProvisionType)
        End Select
        Return Nothing
    End Function

    ''' <summary>
    ''' Matches the name of the collection on tblProvisionType that FixuptblProvisionType adds this
    ''' entity to and removes it from.
    ''' </summary>
    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return "tblParameterPortals"
    End Function

    ''' <summary>
    ''' This entity owns no child collections, so it adds nothing and reports False for any entity.
    ''' Entity must not be Nothing, since GetType is called on it first.
    ''' </summary>
    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
        Dim entityType As Type = Entity.GetType()
        Return False
    End Function

    ''' <summary>
    ''' Same as AddEntityToCollection: nothing is removed and False is returned, and a Nothing
    ''' argument throws at GetType.
    ''' </summary>
    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        Dim entityType As Type = Entity.GetType()
        Return False
    End Function

    ''' <summary>
    ''' Deep copy made by a DataContractSerializer round trip through memory. Every DataMember is
    ''' copied, including the ChangeTracker and the tblProvisionType object reached from here. The
    ''' copy therefore points at a new provision type object, not the one the source uses.
    ''' PropertyChanged subscribers are not carried over. The OnDeserialized callback leaves the
    ''' copy with tracking enabled.
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        Dim serializer As New DataContractSerializer(GetType(tblParameterPortal))
        Using stream As New MemoryStream()
            serializer.WriteObject(stream, Me)
            ' Rewinds the stream so ReadObject starts at the first byte written; from the end of
            ' the stream it would find nothing to read.
            stream.Position = 0
            Return CType(serializer.ReadObject(stream), tblParameterPortal)
        End Using
    End Function

    ''' <summary>
    ''' Key property. This setter never calls RecordOriginalValue, so a key change leaves no
    ''' original-value entry. OnPropertyChanged still marks the object Modified unless it is Added
    ''' or Deleted.
    ''' </summary>
    <DataMember()>
    Public Property ID As Guid
        Get
            Return Me._iD
        End Get
        Set(value As Guid)
            If Not Object.Equals(Me._iD, value) Then
                ' A key may change only when tracking is off or the entity is still Added. For
                ' example, a tracked entity in Unchanged or Modified state throws here and keeps
                ' its old ID.
                If Me.ChangeTracker.ChangeTrackingEnabled AndAlso Me.ChangeTracker.State <> ObjectState.Added Then
                    Throw New InvalidOperationException("The property 'ID' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                Me._iD = value
                Me.OnPropertyChanged("ID")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property HeaderLogo As Byte()
        Get
            Return Me._headerLogo
        End Get
        Set(value As Byte())
            ' Arrays are compared by reference. Assigning a new array with identical bytes counts
            ' as a change and is recorded. Writing into the array already held changes nothing
            ' that the tracker or listeners see.
            If Me._headerLogo IsNot value Then
                ' The old value is handed over before the field is overwritten, so the tracker
                ' receives the value being replaced; swapping these two lines would record the new
                ' value as the original.
                Me.ChangeTracker.RecordOriginalValue("HeaderLogo", Me._headerLogo)
                Me._headerLogo = value
                Me.OnPropertyChanged("HeaderLogo")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property FooterLogo As Byte()
        Get
            Return Me._footerLogo
        End Get
        Set(value As Byte())
            If Me._footerLogo IsNot value Then
                Me.ChangeTracker.RecordOriginalValue("FooterLogo", Me._footerLogo)
                Me._footerLogo = value
                Me.OnPropertyChanged("FooterLogo")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property OnlineTheme As Integer
        Get
            Return Me._onlineTheme
        End Get
        Set(value As Integer)
            ' Object.Equals boxes both Integers and compares their values. Writing the current
            ' value again is therefore a no-op: no original is recorded and no event is raised.
            If Not Object.Equals(Me._onlineTheme, value) Then
                Me.ChangeTracker.RecordOriginalValue("OnlineTheme", Me._onlineTheme)
                Me._onlineTheme = value
                Me.OnPropertyChanged("OnlineTheme")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property LastSuccessfulSync As Date?
        Get
            Return Me._lastSuccessfulSync
        End Get
        Set(value As Date?)
            ' For Date?, two Nothing values are equal and Nothing never equals a date. Clearing a
            ' set timestamp, or setting one that was cleared, both count as changes.
            If Not Object.Equals(Me._lastSuccessfulSync, value) Then
                Me.ChangeTracker.RecordOriginalValue("LastSuccessfulSync", Me._lastSuccessfulSync)
                Me._lastSuccessfulSync = value
                Me.OnPropertyChanged("LastSuccessfulSync")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property LastSyncStart As Date?
        Get
            Return Me._lastSyncStart
        End Get
        Set(value As Date?)
            If Not Object.Equals(Me._lastSyncStart, value) Then
                Me.ChangeTracker.RecordOriginalValue("LastSyncStart", Me._lastSyncStart)
                Me._lastSyncStart = value
                Me.OnPropertyChanged("LastSyncStart")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property ReturnURL As String
        Get
            Return Me._returnURL
        End Get
        Set(value As String)
            ' Strings compare ordinally and case-sensitively, and Nothing is not equal to an empty
            ' string. For example, changing "Help" to "help" is recorded, and so is replacing
            ' Nothing with "".
            If Not Object.Equals(Me._returnURL, value) Then
                Me.ChangeTracker.RecordOriginalValue("ReturnURL", Me._returnURL)
                Me._returnURL = value
                Me.OnPropertyChanged("ReturnURL")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property OfferDirectDebit As Boolean
        Get
            Return Me._offerDirectDebit
        End Get
        Set(value As Boolean)
            ' Boolean settings follow the same pattern. Turning a flag on and then off again
            ' leaves the tracker state Modified, because OnPropertyChanged only ever sets Modified
            ' and never restores an earlier state.
            If Not Object.Equals(Me._offerDirectDebit, value) Then
                Me.ChangeTracker.RecordOriginalValue("OfferDirectDebit", Me._offerDirectDebit)
                Me._offerDirectDebit = value
                Me.OnPropertyChanged("OfferDirectDebit")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property HelpURL As String
        Get
            Return Me._helpURL
        End Get
        Set(value As String)
            If Not Object.Equals(Me._helpURL, value) Then
                Me.ChangeTracker.RecordOriginalValue("HelpURL", Me._helpURL)
                Me._helpURL = value
                Me.OnPropertyChanged("HelpURL")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property DirectDebitFormURL As String
        Get
            Return Me._directDebitFormURL
        End Get
        Set(value As String)
            If Not Object.Equals(Me._directDebitFormURL, value) Then
                Me.ChangeTracker.RecordOriginalValue("DirectDebitFormURL", Me._directDebitFormURL)
                Me._directDebitFormURL = value
                Me.OnPropertyChanged("DirectDebitFormURL")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property Title As String
        Get
            Return Me._title
        End Get
        Set(value As String)
            If Not Object.Equals(Me._title, value) Then
                Me.ChangeTracker.RecordOriginalValue("Title", Me._title)
                Me._title = value
                Me.OnPropertyChanged("Title")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property RegistrationIntroText As String
        Get
            Return Me._registrationIntroText
        End Get
        Set(value As String)
            If Not Object.Equals(Me._registrationIntroText, value) Then
                Me.ChangeTracker.RecordOriginalValue("RegistrationIntroText", Me._registrationIntroText)
                Me._registrationIntroText = value
                Me.OnPropertyChanged("RegistrationIntroText")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property ApplicationIntroText As String
        Get
            Return Me._applicationIntroText
        End Get
        Set(value As String)
            If Not Object.Equals(Me._applicationIntroText, value) Then
                Me.ChangeTracker.RecordOriginalValue("ApplicationIntroText", Me._applicationIntroText)
                Me._applicationIntroText = value
                Me.OnPropertyChanged("ApplicationIntroText")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property PrivacyText As String
        Get
            Return Me._privacyText
        End Get
        Set(value As String)
            If Not Object.Equals(Me._privacyText, value) Then
                Me.ChangeTracker.RecordOriginalValue("PrivacyText", Me._privacyText)
                Me._privacyText = value
                Me.OnPropertyChanged("PrivacyText")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property PaymentText As String
        Get
            Return Me._paymentText
        End Get
        Set(value As String)
            If Not Object.Equals(Me._paymentText, value) Then
                Me.ChangeTracker.RecordOriginalValue("PaymentText", Me._paymentText)
                Me._paymentText = value
                Me.OnPropertyChanged("PaymentText")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The name passed to the tracker and listeners keeps the property's own spelling,
    ''' "TermsandConditionsURL", matching its entry in GetDataboundProperties.
    ''' </summary>
    <DataMember()>
    Public Property TermsandConditionsURL As String
        Get
            Return Me._termsandConditionsURL
        End Get
        Set(value As String)
            If Not Object.Equals(Me._termsandConditionsURL, value) Then
                Me.ChangeTracker.RecordOriginalValue("TermsandConditionsURL", Me._termsandConditionsURL)
                Me._termsandConditionsURL = value
                Me.OnPropertyChanged("TermsandConditionsURL")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property RequestEthnicity As Boolean
        Get
            Return Me._requestEthnicity
        End Get
        Set(value As Boolean)
            If Not Object.Equals(Me._requestEthnicity, value) Then
                Me.ChangeTracker.RecordOriginalValue("RequestEthnicity", Me._requestEthnicity)
                Me._requestEthnicity = value
                Me.OnPropertyChanged("RequestEthnicity")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property RequestEmergencyContactNo As Boolean
        Get
            Return Me._requestEmergencyContactNo
        End Get
        Set(value As Boolean)
            If Not Object.Equals(Me._requestEmergencyContactNo, value) Then
                Me.ChangeTracker.RecordOriginalValue("RequestEmergencyContactNo", Me._requestEmergencyContactNo)
                Me._requestEmergencyContactNo = value
                Me.OnPropertyChanged("RequestEmergencyContactNo")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property OfferAdultTuition As Boolean
        Get
            Return Me._offerAdultTuition
        End Get
        Set(value As Boolean)
            If Not Object.Equals(Me._offerAdultTuition, value) Then
                Me.ChangeTracker.RecordOriginalValue("OfferAdultTuition", Me._offerAdultTuition)
                Me._offerAdultTuition = value
                Me.OnPropertyChanged("OfferAdultTuition")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property ActivityNotesText As String
        Get
            Return Me._activityNotesText
        End Get
        Set(value As String)
            If Not Object.Equals(Me._activityNotesText, value) Then
                Me.ChangeTracker.RecordOriginalValue("ActivityNotesText", Me._activityNotesText)
                Me._activityNotesText = value
                Me.OnPropertyChanged("ActivityNotesText")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property FirstNameLabelText As String
        Get
            Return Me._firstNameLabelText
        End Get
        Set(value As String)
            If Not Object.Equals(Me._firstNameLabelText, value) Then
                Me.ChangeTracker.RecordOriginalValue("FirstNameLabelText", Me._firstNameLabelText)
                Me._firstNameLabelText = value
                Me.OnPropertyChanged("FirstNameLabelText")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property AddressLine1HelpText As String
        Get
            Return Me._addressLine1HelpText
        End Get
        Set(value As String)
            If Not Object.Equals(Me._addressLine1HelpText, value) Then
                Me.ChangeTracker.RecordOriginalValue("AddressLine1HelpText", Me._addressLine1HelpText)
                Me._addressLine1HelpText = value
                Me.OnPropertyChanged("AddressLine1HelpText")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Foreign key to the provision type. Setting it to a key that differs from the attached
    ''' tblProvisionType detaches that reference, so the two never disagree. For example, if
    ''' tblProvisionType holds key A, setting this to B clears tblProvisionType, which removes this
    ''' entity from A's tblParameterPortals, and then stores B.
    ''' </summary>
    <DataMember()>
    Public Property ProvisionType As Guid
        Get
            Return Me._provisionType
        End Get
        Set(value As Guid)
            If Not Object.Equals(Me._provisionType, value) Then
                ' The key's old value is recorded before the navigation is cleared. The tracker
                ' therefore receives the key change first and the navigation change, recorded
                ' inside the fixup, second.
                Me.ChangeTracker.RecordOriginalValue("ProvisionType", Me._provisionType)
                ' Skipped during deserialization, when key and navigation may arrive in either
                ' order and must not undo each other.
                If Not Me.IsDeserializing Then
                    If Me.tblProvisionType IsNot Nothing Then
                        ' If the attached object already carries the new key, it is kept. This is
                        ' the case when FixuptblProvisionType copies the key from a newly assigned
                        ' navigation, so that path does not clear the reference it just set.
                        If Not Object.Equals(Me.tblProvisionType.ProvisionType, value) Then
                            Me.tblProvisionType = Nothing
                        End If
                    End If
                End If
                ' Stored after any clearing. Clearing the navigation leaves this key untouched,
                ' because the fixup copies a key only from a non-null reference.
                Me._provisionType = value
                Me.OnPropertyChanged("ProvisionType")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property RequestRemissionInfo As Boolean
        Get
            Return Me._requestRemissionInfo
        End Get
        Set(value As Boolean)
            If Not Object.Equals(Me._requestRemissionInfo, value) Then
                Me.ChangeTracker.RecordOriginalValue("RequestRemissionInfo", Me._requestRemissionInfo)
                Me._requestRemissionInfo = value
                Me.OnPropertyChanged("RequestRemissionInfo")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property CanAddPupils As Boolean
        Get
            Return Me._canAddPupils
        End Get
        Set(value As Boolean)
            If Not Object.Equals(Me._canAddPupils, value) Then
                Me.ChangeTracker.RecordOriginalValue("CanAddPupils", Me._canAddPupils)
                Me._canAddPupils = value
                Me.OnPropertyChanged("CanAddPupils")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property CanChangeSessionDuration As Boolean
        Get
            Return Me._canChangeSessionDuration
        End Get
        Set(value As Boolean)
            If Not Object.Equals(Me._canChangeSessionDuration, value) Then
                Me.ChangeTracker.RecordOriginalValue("CanChangeSessionDuration", Me._canChangeSessionDuration)
                Me._canChangeSessionDuration = value
                Me.OnPropertyChanged("CanChangeSessionDuration")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property ShowStartASAP As Boolean
        Get
            Return Me._showStartASAP
        End Get
        Set(value As Boolean)
            If Not Object.Equals(Me._showStartASAP, value) Then
                Me.ChangeTracker.RecordOriginalValue("ShowStartASAP", Me._showStartASAP)
                Me._showStartASAP = value
                Me.OnPropertyChanged("ShowStartASAP")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property ShowStartNextTerm As Boolean
        Get
            Return Me._showStartNextTerm
        End Get
        Set(value As Boolean)
            If Not Object.Equals(Me._showStartNextTerm, value) Then
                Me.ChangeTracker.RecordOriginalValue("ShowStartNextTerm", Me._showStartNextTerm)
                Me._showStartNextTerm = value
                Me.OnPropertyChanged("ShowStartNextTerm")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property SyncPupilMedicalAndDietaryNotes As Boolean
        Get
            Return Me._syncPupilMedicalAndDietaryNotes
        End Get
        Set(value As Boolean)
            If Not Object.Equals(Me._syncPupilMedicalAndDietaryNotes, value) Then
                Me.ChangeTracker.RecordOriginalValue("SyncPupilMedicalAndDietaryNotes", Me._syncPupilMedicalAndDietaryNotes)
                Me._syncPupilMedicalAndDietaryNotes = value
                Me.OnPropertyChanged("SyncPupilMedicalAndDietaryNotes")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property SyncPupilContactDetail As Boolean
        Get
            Return Me._syncPupilContactDetail
        End Get
        Set(value As Boolean)
            If Not Object.Equals(Me._syncPupilContactDetail, value) Then
                Me.ChangeTracker.RecordOriginalValue("SyncPupilContactDetail", Me._syncPupilContactDetail)
                Me._syncPupilContactDetail = value
                Me.OnPropertyChanged("SyncPupilContactDetail")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property PupilReportsRequireAuthorisation As Boolean
        Get
            Return Me._pupilReportsRequireAuthorisation
        End Get
        Set(value As Boolean)
            If Not Object.Equals(Me._pupilReportsRequireAuthorisation, value) Then
                Me.ChangeTracker.RecordOriginalValue("PupilReportsRequireAuthorisation", Me._pupilReportsRequireAuthorisation)
                Me._pupilReportsRequireAuthorisation = value
                Me.OnPropertyChanged("PupilReportsRequireAuthorisation")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property ShowPaidIndicatorOnRegister As Boolean
        Get
            Return Me._showPaidIndicatorOnRegister
        End Get
        Set(value As Boolean)
            If Not Object.Equals(Me._showPaidIndicatorOnRegister, value) Then
                Me.ChangeTracker.RecordOriginalValue("ShowPaidIndicatorOnRegister", Me._showPaidIndicatorOnRegister)
                Me._showPaidIndicatorOnRegister = value
                Me.OnPropertyChanged("ShowPaidIndicatorOnRegister")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property RequestConsentInfo As Boolean
        Get
            Return Me._requestConsentInfo
        End Get
        Set(value As Boolean)
            If Not Object.Equals(Me._requestConsentInfo, value) Then
                Me.ChangeTracker.RecordOriginalValue("RequestConsentInfo", Me._requestConsentInfo)
                Me._requestConsentInfo = value
                Me.OnPropertyChanged("RequestConsentInfo")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property DisplayTown As Boolean
        Get
            Return Me._displayTown
        End Get
        Set(value As Boolean)
            If Not Object.Equals(Me._displayTown, value) Then
                Me.ChangeTracker.RecordOriginalValue("DisplayTown", Me._displayTown)
                Me._displayTown = value
                Me.OnPropertyChanged("DisplayTown")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property ShowStartNextHalfTerm As Boolean
        Get
            Return Me._showStartNextHalfTerm
        End Get
        Set(value As Boolean)
            If Not Object.Equals(Me._showStartNextHalfTerm, value) Then
                Me.ChangeTracker.RecordOriginalValue("ShowStartNextHalfTerm", Me._showStartNextHalfTerm)
                Me._showStartNextHalfTerm = value
                Me.OnPropertyChanged("ShowStartNextHalfTerm")
            End If
        End Set
    End Property

    ''' <summary>
    ''' No relation to MaxAge is enforced here; for example, MinAge 10 with MaxAge 5 is accepted,
    ''' and negative values are stored as given.
    ''' </summary>
    <DataMember()>
    Public Property MinAge As Integer
        Get
            Return Me._minAge
        End Get
        Set(value As Integer)
            If Not Object.Equals(Me._minAge, value) Then
                Me.ChangeTracker.RecordOriginalValue("MinAge", Me._minAge)
                Me._minAge = value
                Me.OnPropertyChanged("MinAge")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property MaxAge As Integer
        Get
            Return Me._maxAge
        End Get
        Set(value As Integer)
            If Not Object.Equals(Me._maxAge, value) Then
                Me.ChangeTracker.RecordOriginalValue("MaxAge", Me._maxAge)
                Me._maxAge = value
                Me.OnPropertyChanged("MaxAge")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property RequestFSM As Boolean
        Get
            Return Me._requestFSM
        End Get
        Set(value As Boolean)
            If Not Object.Equals(Me._requestFSM, value) Then
                Me.ChangeTracker.RecordOriginalValue("RequestFSM", Me._requestFSM)
                Me._requestFSM = value
                Me.OnPropertyChanged("RequestFSM")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property RequestLAC As Boolean
        Get
            Return Me._requestLAC
        End Get
        Set(value As Boolean)
            If Not Object.Equals(Me._requestLAC, value) Then
                Me.ChangeTracker.RecordOriginalValue("RequestLAC", Me._requestLAC)
                Me._requestLAC = value
                Me.OnPropertyChanged("RequestLAC")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property RequestSEN As Boolean
        Get
            Return Me._requestSEN
        End Get
        Set(value As Boolean)
            If Not Object.Equals(Me._requestSEN, value) Then
                Me.ChangeTracker.RecordOriginalValue("RequestSEN", Me._requestSEN)
                Me._requestSEN = value
                Me.OnPropertyChanged("RequestSEN")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property ShowMonetaryValues As Boolean
        Get
            Return Me._showMonetaryValues
        End Get
        Set(value As Boolean)
            If Not Object.Equals(Me._showMonetaryValues, value) Then
                Me.ChangeTracker.RecordOriginalValue("ShowMonetaryValues", Me._showMonetaryValues)
                Me._showMonetaryValues = value
                Me.OnPropertyChanged("ShowMonetaryValues")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property ShowParent2Details As Boolean
        Get
            Return Me._showParent2Details
        End Get
        Set(value As Boolean)
            If Not Object.Equals(Me._showParent2Details, value) Then
                Me.ChangeTracker.RecordOriginalValue("ShowParent2Details", Me._showParent2Details)
                Me._showParent2Details = value
                Me.OnPropertyChanged("ShowParent2Details")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property DisplaySENTickbox As Boolean
        Get
            Return Me._displaySENTickbox
        End Get
        Set(value As Boolean)
            If Not Object.Equals(Me._displaySENTickbox, value) Then
                Me.ChangeTracker.RecordOriginalValue("DisplaySENTickbox", Me._displaySENTickbox)
                Me._displaySENTickbox = value
                Me.OnPropertyChanged("DisplaySENTickbox")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property RequestDisability As Boolean
        Get
            Return Me._requestDisability
        End Get
        Set(value As Boolean)
            If Not Object.Equals(Me._requestDisability, value) Then
                Me.ChangeTracker.RecordOriginalValue("RequestDisability", Me._requestDisability)
                Me._requestDisability = value
                Me.OnPropertyChanged("RequestDisability")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property SchoolDsc As String
        Get
            Return Me._schoolDsc
        End Get
        Set(value As String)
            If Not Object.Equals(Me._schoolDsc, value) Then
                Me.ChangeTracker.RecordOriginalValue("SchoolDsc", Me._schoolDsc)
                Me._schoolDsc = value
                Me.OnPropertyChanged("SchoolDsc")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property CentreDsc As String
        Get
            Return Me._centreDsc
        End Get
        Set(value As String)
            If Not Object.Equals(Me._centreDsc, value) Then
                Me.ChangeTracker.RecordOriginalValue("CentreDsc", Me._centreDsc)
                Me._centreDsc = value
                Me.OnPropertyChanged("CentreDsc")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property GroupDsc As String
        Get
            Return Me._groupDsc
        End Get
        Set(value As String)
            If Not Object.Equals(Me._groupDsc, value) Then
                Me.ChangeTracker.RecordOriginalValue("GroupDsc", Me._groupDsc)
                Me._groupDsc = value
                Me.OnPropertyChanged("GroupDsc")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property PayerRegistrationText As String
        Get
            Return Me._payerRegistrationText
        End Get
        Set(value As String)
            If Not Object.Equals(Me._payerRegistrationText, value) Then
                Me.ChangeTracker.RecordOriginalValue("PayerRegistrationText", Me._payerRegistrationText)
                Me._payerRegistrationText = value
                Me.OnPropertyChanged("PayerRegistrationText")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property PupilText As String
        Get
            Return Me._pupilText
        End Get
        Set(value As String)
            If Not Object.Equals(Me._pupilText, value) Then
                Me.ChangeTracker.RecordOriginalValue("PupilText", Me._pupilText)
                Me._pupilText = value
                Me.OnPropertyChanged("PupilText")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property ParentText As String
        Get
            Return Me._parentText
        End Get
        Set(value As String)
            If Not Object.Equals(Me._parentText, value) Then
                Me.ChangeTracker.RecordOriginalValue("ParentText", Me._parentText)
                Me._parentText = value
                Me.OnPropertyChanged("ParentText")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property WelcomeText As String
        Get
            Return Me._welcomeText
        End Get
        Set(value As String)
            If Not Object.Equals(Me._welcomeText, value) Then
                Me.ChangeTracker.RecordOriginalValue("WelcomeText", Me._welcomeText)
                Me._welcomeText = value
                Me.OnPropertyChanged("WelcomeText")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property PupilDsc As String
        Get
            Return Me._pupilDsc
        End Get
        Set(value As String)
            If Not Object.Equals(Me._pupilDsc, value) Then
                Me.ChangeTracker.RecordOriginalValue("PupilDsc", Me._pupilDsc)
                Me._pupilDsc = value
                Me.OnPropertyChanged("PupilDsc")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property IncludeBusinessAddressOnEmails As Boolean
        Get
            Return Me._includeBusinessAddressOnEmails
        End Get
        Set(value As Boolean)
            If Not Object.Equals(Me._includeBusinessAddressOnEmails, value) Then
                Me.ChangeTracker.RecordOriginalValue("IncludeBusinessAddressOnEmails", Me._includeBusinessAddressOnEmails)
                Me._includeBusinessAddressOnEmails = value
                Me.OnPropertyChanged("IncludeBusinessAddressOnEmails")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property IncludeBusinessTelNoOnEmails As Boolean
        Get
            Return Me._includeBusinessTelNoOnEmails
        End Get
        Set(value As Boolean)
            If Not Object.Equals(Me._includeBusinessTelNoOnEmails, value) Then
                Me.ChangeTracker.RecordOriginalValue("IncludeBusinessTelNoOnEmails", Me._includeBusinessTelNoOnEmails)
                Me._includeBusinessTelNoOnEmails = value
                Me.OnPropertyChanged("IncludeBusinessTelNoOnEmails")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property IncludeBusinessEmailOnEmails As Boolean
        Get
            Return Me._includeBusinessEmailOnEmails
        End Get
        Set(value As Boolean)
            If Not Object.Equals(Me._includeBusinessEmailOnEmails, value) Then
                Me.ChangeTracker.RecordOriginalValue("IncludeBusinessEmailOnEmails", Me._includeBusinessEmailOnEmails)
                Me._includeBusinessEmailOnEmails = value
                Me.OnPropertyChanged("IncludeBusinessEmailOnEmails")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property IncludeAdultPupils As Boolean
        Get
            Return Me._includeAdultPupils
        End Get
        Set(value As Boolean)
            If Not Object.Equals(Me._includeAdultPupils, value) Then
                Me.ChangeTracker.RecordOriginalValue("IncludeAdultPupils", Me._includeAdultPupils)
                Me._includeAdultPupils = value
                Me.OnPropertyChanged("IncludeAdultPupils")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property VenueText As String
        Get
            Return Me._venueText
        End Get
        Set(value As String)
            If Not Object.Equals(Me._venueText, value) Then
                Me.ChangeTracker.RecordOriginalValue("VenueText", Me._venueText)
                Me._venueText = value
                Me.OnPropertyChanged("VenueText")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property CanAddPupilsFromWaitingList As Boolean
        Get
            Return Me._canAddPupilsFromWaitingList
        End Get
        Set(value As Boolean)
            If Not Object.Equals(Me._canAddPupilsFromWaitingList, value) Then
                Me.ChangeTracker.RecordOriginalValue("CanAddPupilsFromWaitingList", Me._canAddPupilsFromWaitingList)
                Me._canAddPupilsFromWaitingList = value
                Me.OnPropertyChanged("CanAddPupilsFromWaitingList")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property PrivacyCheckedByDefault As Boolean
        Get
            Return Me._privacyCheckedByDefault
        End Get
        Set(value As Boolean)
            If Not Object.Equals(Me._privacyCheckedByDefault, value) Then
                Me.ChangeTracker.RecordOriginalValue("PrivacyCheckedByDefault", Me._privacyCheckedByDefault)
                Me._privacyCheckedByDefault = value
                Me.OnPropertyChanged("PrivacyCheckedByDefault")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property RequestAssessmentInformation As Boolean
        Get
            Return Me._requestAssessmentInformation
        End Get
        Set(value As Boolean)
            If Not Object.Equals(Me._requestAssessmentInformation, value) Then
                Me.ChangeTracker.RecordOriginalValue("RequestAssessmentInformation", Me._requestAssessmentInformation)
                Me._requestAssessmentInformation = value
                Me.OnPropertyChanged("RequestAssessmentInformation")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property ShowAssessmentOnManagersReports As Boolean
        Get
            Return Me._showAssessmentOnManagersReports
        End Get
        Set(value As Boolean)
            If Not Object.Equals(Me._showAssessmentOnManagersReports, value) Then
                Me.ChangeTracker.RecordOriginalValue("ShowAssessmentOnManagersReports", Me._showAssessmentOnManagersReports)
                Me._showAssessmentOnManagersReports = value
                Me.OnPropertyChanged("ShowAssessmentOnManagersReports")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The field is spelt _dDMandatory but the tracked name is "DDMandatory", the property name.
    ''' The strings, not the field names, are what the tracker and listeners see.
    ''' </summary>
    <DataMember()>
    Public Property DDMandatory As Boolean
        Get
            Return Me._dDMandatory
        End Get
        Set(value As Boolean)
            If Not Object.Equals(Me._dDMandatory, value) Then
                Me.ChangeTracker.RecordOriginalValue("DDMandatory", Me._dDMandatory)
                Me._dDMandatory = value
                Me.OnPropertyChanged("DDMandatory")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property CheckoutText As String
        Get
            Return Me._checkoutText
        End Get
        Set(value As String)
            If Not Object.Equals(Me._checkoutText, value) Then
                Me.ChangeTracker.RecordOriginalValue("CheckoutText", Me._checkoutText)
                Me._checkoutText = value
                Me.OnPropertyChanged("CheckoutText")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property RequestPupilSchool As Boolean
        Get
            Return Me._requestPupilSchool
        End Get
        Set(value As Boolean)
            If Not Object.Equals(Me._requestPupilSchool, value) Then
                Me.ChangeTracker.RecordOriginalValue("RequestPupilSchool", Me._requestPupilSchool)
                Me._requestPupilSchool = value
                Me.OnPropertyChanged("RequestPupilSchool")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property ShowOutstandingInvoices As Boolean
        Get
            Return Me._showOutstandingInvoices
        End Get
        Set(value As Boolean)
            If Not Object.Equals(Me._showOutstandingInvoices, value) Then
                Me.ChangeTracker.RecordOriginalValue("ShowOutstandingInvoices", Me._showOutstandingInvoices)
                Me._showOutstandingInvoices = value
                Me.OnPropertyChanged("ShowOutstandingInvoices")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored flag only; nothing in this class converts the case of any text.
    ''' </summary>
    <DataMember()>
    Public Property ConvertToProperCase As Boolean
        Get
            Return Me._convertToProperCase
        End Get
        Set(value As Boolean)
            If Not Object.Equals(Me._convertToProperCase, value) Then
                Me.ChangeTracker.RecordOriginalValue("ConvertToProperCase", Me._convertToProperCase)
                Me._convertToProperCase = value
                Me.OnPropertyChanged("ConvertToProperCase")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Navigation to the parent provision type. Reference equality decides whether anything
    ''' happens, so assigning a different object with the same key still runs the fixup.
    ''' </summary>
    <DataMember()>
    Public Property tblProvisionType As tblProvisionType
        Get
            Return Me._tblProvisionType
        End Get
        Set(value As tblProvisionType)
            If Not ReferenceEquals(Me._tblProvisionType, value) Then
                ' The old reference is kept so the fixup can take this entity out of its
                ' collection and offer it as the original navigation value.
                Dim previousValue As tblProvisionType = Me._tblProvisionType
                ' The field is set before the fixup because the fixup reads the new reference
                ' through the property.
                Me._tblProvisionType = value
                Me.FixuptblProvisionType(previousValue)
                ' Only notifies. When a non-null reference brings a different key, the
                ' ProvisionType assignment inside the fixup marks the entity Modified; clearing to
                ' Nothing does not change the state by this path.
                Me.OnNavigationPropertyChanged("tblProvisionType")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Common tail of every scalar setter. Added and Deleted are left as they are, and any other
    ''' state becomes Modified: Unchanged becomes Modified, while Added stays Added. The state is
    ''' updated before listeners are notified, so a handler reading ChangeTracker.State already sees
    ''' the new state.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(propertyName As String)
        If Me.ChangeTracker.State <> ObjectState.Added AndAlso Me.ChangeTracker.State <> ObjectState.Deleted Then
            Me.ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Used for the navigation property. It notifies only and leaves any state change to the fixup.
    ''' </summary>
    Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' The getter creates a tracker on first use, so reading it never yields Nothing. The setter
    ''' accepts Nothing, after which the next read creates a fresh tracker.
    ''' </summary>
    <DataMember()>
    Public Property ChangeTracker As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            If Me._changeTracker Is Nothing Then
                Me._changeTracker = New ObjectChangeTracker()
                ' Each tracker this entity holds gets HandleObjectStateChanging attached, so a
                ' move to Deleted clears the navigation.
                AddHandler Me._changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return Me._changeTracker
        End Get
        Set(value As ObjectChangeTracker)
            ' Detaches from the previous tracker first, so a replaced tracker no longer drives
            ' this entity's navigation clearing and the handler is not attached twice.
            If Me._changeTracker IsNot Nothing Then
                RemoveHandler Me._changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Me._changeTracker = value
            If Me._changeTracker IsNot Nothing Then
                AddHandler Me._changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
        End Set
    End Property

    ''' <summary>
    ''' When the tracker reports a move to Deleted, the provision type reference is dropped. Through
    ''' the fixup, this removes the entity from the parent's tblParameterPortals and records the old
    ''' reference. The ProvisionType key itself is left as it was.
    ''' </summary>
    Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
        If e.NewState = ObjectState.Deleted Then
            Me.ClearNavigationProperties()
        End If
    End Sub

    ''' <summary>
    ''' The setter is Private, so only the serialization callbacks below change it.
    ''' </summary>
    Protected Property IsDeserializing As Boolean
        Get
            Return Me._isDeserializing
        End Get
        Private Set(value As Boolean)
            Me._isDeserializing = value
        End Set
    End Property

    ''' <summary>
    ''' Called by the serializer before any member is set, so setters that run while reading skip
    ''' the navigation fixup and the navigation clearing.
    ''' </summary>
    <OnDeserializing()>
    Public Sub OnDeserializingMethod(context As StreamingContext)
        Me.IsDeserializing = True
    End Sub

    <OnDeserialized()>
    Public Sub OnDeserializedMethod(context As StreamingContext)
        ' Cleared first, so the reading phase is over before tracking is switched on.
        Me.IsDeserializing = False
        ' Reading the ChangeTracker property ensures a tracker exists even if none was in the
        ' serialized data. Tracking is enabled only after every member has been set.
        Me.ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    ''' <summary>
    ''' Drops every navigation reference, which here is just tblProvisionType. It is set through the
    ''' property so the fixup runs and the parent's collection is updated.
    ''' </summary>
    Protected Overridable Sub ClearNavigationProperties()
        Me.tblProvisionType = Nothing
    End Sub

    ''' <summary>
    ''' Keeps both sides of the link and the tracker consistent after tblProvisionType changes. The
    ''' steps run in order: leave the old parent's collection, join the new one and copy its key,
    ''' record or cancel the navigation's original value, then start tracking the new parent if
    ''' needed.
    ''' </summary>
    Private Sub FixuptblProvisionType(previousValue As tblProvisionType)
        ' During deserialization the collections and key arrive as serialized, so no fixup is
        ' done.
        If Me.IsDeserializing Then
            Return
        End If

        ' Contains guards the Remove, so an old parent that does not list this entity is left
        ' alone.
        If previousValue IsNot Nothing AndAlso previousValue.tblParameterPortals.Contains(Me) Then
            previousValue.tblParameterPortals.Remove(Me)
        End If

        If Me.tblProvisionType IsNot Nothing Then
            ' Checked first, so the entity appears only once in the new parent's collection even
            ' if it was already listed.
            If Not Me.tblProvisionType.tblParameterPortals.Contains(Me) Then
                Me.tblProvisionType.tblParameterPortals.Add(Me)
            End If
            ' Goes through the ProvisionType setter, which records the key change and marks the
            ' entity Modified when the key differs. Because tblProvisionType already holds an
            ' object with this key, that setter does not clear it again.
            Me.ProvisionType = Me.tblProvisionType.ProvisionType
        End If

        If Me.ChangeTracker.ChangeTrackingEnabled Then
            ' If the stored original navigation is the reference now assigned, the link is back to
            ' its original, so the entry is dropped. For example, with original P0, assigning P1
            ' records P0; assigning P0 again finds P0 stored and removes the entry.
            If Me.ChangeTracker.OriginalValues.ContainsKey("tblProvisionType") AndAlso Me.ChangeTracker.OriginalValues("tblProvisionType") Is Me.tblProvisionType Then
                Me.ChangeTracker.OriginalValues.Remove("tblProvisionType")
            Else
                ' Otherwise previousValue is offered as the original; for a first change from P0
                ' to P1 that is P0.
                Me.ChangeTracker.RecordOriginalValue("tblProvisionType", previousValue)
            End If
            ' A newly linked parent that is not yet tracked gets tracking started, so edits to it
            ' are tracked alongside this entity.
            If Me.tblProvisionType IsNot Nothing AndAlso Not Me.tblProvisionType.ChangeTracker.ChangeTrackingEnabled Then
                ObjectWithChangeTrackerExtensions.StartTracking(Me.tblProvisionType)
            End If
        End If
    End Sub

End Class
End Namespace
