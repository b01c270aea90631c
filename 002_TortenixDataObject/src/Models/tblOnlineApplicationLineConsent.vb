' Holds one record of Boolean flags and free-text strings, keyed by a Guid, as a self-tracking
' entity that reports its own edits. Each value setter ignores an equal value, passes the old
' value to the attached ObjectChangeTracker, stores the new value, and then calls
' OnPropertyChanged, which marks the tracker Modified and raises PropertyChanged. The tracker is
' created on first access, and its ObjectStateChanging event is wired to HandleObjectStateChanging
' so that a move to Deleted clears navigation properties. Clone copies the entity by
' round-tripping it through DataContractSerializer, and the deserialization callbacks switch
' tracking on in the copy. The key property can change only while tracking is off or the object is
' in the Added state.
Imports System.Runtime.Serialization
Imports System.String
Imports System.ComponentModel

Imports System.IO
Imports System.Xml.Serialization
Imports Newtonsoft.Json

Namespace Models
''' <summary>
''' Serializable lets the type go through formatters that honour that attribute. DataContract with
''' IsReference set to true makes DataContractSerializer write each instance once and refer back to
''' it by id, so shared references keep their identity and cycles do not recurse. Only members
''' marked DataMember are written by that serializer.
''' </summary>
<Serializable()> _
<DataContract(IsReference:=true)>  _
Public Class tblOnlineApplicationLineConsent
    Inherits Object
    Implements INotifyPropertyChanged
    Implements IObjectWithChangeTracker

#Region "Primitive Properties"
    ''' <summary>
    ''' Backing field for the entity key. EntityKey reads it directly, and the only code in this
    ''' class that assigns it is the OnlineApplicationLineConsent setter, which guards it against
    ''' change while tracking is on.
    ''' </summary>
    Private _onlineApplicationLineConsent As Guid
    ''' <summary>
    ''' The Boolean fields start False and the String fields start as Nothing. The setters compare
    ''' with Object.Equals, so a string field holding Nothing and a string holding "" count as
    ''' different values.
    ''' </summary>
    Private _capableOfSwimming As Boolean
    Private _emergencyHomeTelNo As String
    Private _emergencyWorkTelNo As String
    Private _emergencyMobileTelNo As String
    Private _emergencyAddress As String
    Private _alternateEmergencyTelNo As String
    Private _alternateEmergencyAddress As String
    Private _medicalCardNumber As String
    Private _familyDoctor As String
    Private _medicalAsthma As Boolean
    Private _medicalChestProblems As Boolean
    Private _medicalFainting As Boolean
    Private _medicalHeartTrouble As Boolean
    Private _medicalTuberculosis As Boolean
    Private _medicalBronchitis As Boolean
    Private _medicalDiabetes As Boolean
    Private _medicalMigraine As Boolean
    Private _medicalRaisedBloodPressure As Boolean
    Private _medicalDetails As String
    Private _medicalEpilepsy As Boolean
    Private _medicalEpilepsySyndrome As String
    Private _medicalEpilepsySeizurePattern As String
    Private _medicalAnyOtherCondition As Boolean
    Private _medicalAnyOtherConditionDetails As String
    Private _medicalAllergy As Boolean
    Private _medicalAllergyDetails As String
    Private _medicalPoliomyelitisImmunised As Boolean
    Private _medicalTetanusImmunised As Boolean
    ''' <summary>
    ''' The date is kept as free text. Nothing here parses or checks its format, so any string,
    ''' including Nothing, is stored as given.
    ''' </summary>
    Private _medicalTetanusImmunisedDate As String
    Private _medicalRegularMedicine As Boolean
    Private _medicalRegularMedicineDetails As String
    Private _medicalContagiousContact As Boolean
    Private _medicalContagiousContactDetails As String
    Private _medicalSpecialDietaryNeeds As String
    Private _medicalChildcareNeeds As String
    Private _medicalAdditionalInformation As String

#End Region

    ''' <summary>
    ''' Returns the key field itself rather than going through the property getter, so reading the
    ''' key never creates a change tracker.
    ''' </summary>
    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
        Return _onlineApplicationLineConsent
    End Function

    ''' <summary>
    ''' Returns the same fixed label for every instance; it does not depend on the key or on any
    ''' field.
    ''' </summary>
    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return "Online Application Line Consent"
    End Function

    ''' <summary>
    ''' Builds a new list on each call, so a caller can change the result without affecting later
    ''' calls. The entries are plain strings and must match the public property names exactly,
    ''' because nothing checks them at compile time. All 36 value properties are listed in field
    ''' order. The key property OnlineApplicationLineConsent and ChangeTracker are left out.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        Dim list As New List(Of String)


        list.Add("CapableOfSwimming")
        list.Add("EmergencyHomeTelNo")
        list.Add("EmergencyWorkTelNo")
        list.Add("EmergencyMobileTelNo")
        list.Add("EmergencyAddress")
        list.Add("AlternateEmergencyTelNo")
        list.Add("AlternateEmergencyAddress")
        list.Add("MedicalCardNumber")
        list.Add("FamilyDoctor")
        list.Add("MedicalAsthma")
        list.Add("MedicalChestProblems")
        list.Add("MedicalFainting")
        list.Add("MedicalHeartTrouble")
        list.Add("MedicalTuberculosis")
        list.Add("MedicalBronchitis")
        list.Add("MedicalDiabetes")
        list.Add("MedicalMigraine")
        list.Add("MedicalRaisedBloodPressure")
        list.Add("MedicalDetails")
        list.Add("MedicalEpilepsy")
        list.Add("MedicalEpilepsySyndrome")
        list.Add("MedicalEpilepsySeizurePattern")
        list.Add("MedicalAnyOtherCondition")
        list.Add("MedicalAnyOtherConditionDetails")
        list.Add("MedicalAllergy")
        list.Add("MedicalAllergyDetails")
        list.Add("MedicalPoliomyelitisImmunised")
        list.Add("MedicalTetanusImmunised")
        list.Add("MedicalTetanusImmunisedDate")
        list.Add("MedicalRegularMedicine")
        list.Add("MedicalRegularMedicineDetails")
        list.Add("MedicalContagiousContact")
        list.Add("MedicalContagiousContactDetails")
        list.Add("MedicalSpecialDietaryNeeds")
        list.Add("MedicalChildcareNeeds")
        list.Add("MedicalAdditionalInformation")

        Return list
    End Function
    ''' <summary>
    ''' The argument is lowercased but never used, and Nothing is returned for every name. This
    ''' entity reports no parent type for any foreign key. Passing Nothing throws a
    ''' NullReferenceException at the ToLower call.
    ''' </summary>
    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
        Dim propertyName As String = ForeignKeyPropertyName.ToLower()
        Return Nothing
    End Function
    ''' <summary>
    ''' Returns a zero-length string instead of a plural name.
    ''' </summary>
    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return ""
    End Function
    ''' <summary>
    ''' Reads the argument's type but never uses it, and returns False without adding anything,
    ''' because the class has no child collections. Passing Nothing throws at the GetType call.
    ''' </summary>
    Public Function AddEntityToCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
        Dim entityType As Type = Entity.GetType()


        Return False

    End Function
    ''' <summary>
    ''' Mirrors AddEntityToCollection: nothing is removed, the result is always False, and a Nothing
    ''' argument throws at GetType.
    ''' </summary>
    Public Function RemoveEntityFromCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        Dim entityType As Type = Entity.GetType()


        Return False

    End Function
    ''' <summary>
    ''' Produces a copy by writing this object to memory and reading it back. Only DataMember
    ''' members are carried over, which includes ChangeTracker. DataContractSerializer does not run
    ''' constructors. It assigns members through their property setters, so the same equality checks
    ''' and tracker calls run on the new object while it is rebuilt. OnDeserializedMethod then sets
    ''' tracking on for the copy.
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        Dim ser As New DataContractSerializer(GetType(tblOnlineApplicationLineConsent))

        Using ms As New MemoryStream()
            ser.WriteObject(ms, Me)
            ' The write leaves the stream positioned at its end. Rewinding to zero lets ReadObject
            ' start at the first byte; without this step it would find no data to read.
            ms.Position = 0
            Dim newEntity As tblOnlineApplicationLineConsent

            ' The serializer was built for this exact type, so the object it reads back is this
            ' type and DirectCast needs no fallback.
            newEntity = DirectCast(ser.ReadObject(ms), tblOnlineApplicationLineConsent)

            Return newEntity

        End Using

    End Function

#Region "Primitive Properties"

    ''' <summary>
    ''' The entity key. Unlike the value properties, its setter never calls RecordOriginalValue, so
    ''' no original key value is recorded.
    ''' </summary>
    <DataMember()>  _
    Public Property OnlineApplicationLineConsent() As Guid
        Get
            Return _onlineApplicationLineConsent
        End Get
            Set(ByVal value As Guid)
                ' Setting the same Guid again returns at once. It raises no exception even when
                ' the object is tracked and not Added.
                If Not Object.Equals(_onlineApplicationLineConsent, value) Then
                    ' The guard applies only while tracking is enabled. With tracking off, for
                    ' example on an object that has not yet been deserialized or attached, the key
                    ' can be set in any state.
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ' Example: with tracking on, a change made in the Modified or Unchanged
                        ' state throws, and a change made in the Added state goes through. This
                        ' keeps a tracked, persisted row from silently changing its identity.
                        If ChangeTracker.State <> ObjectState.Added Then
                            Throw New InvalidOperationException("The property 'OnlineApplicationLineConsent' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                        End If
                    End If
                    ' Assigning the key also calls OnPropertyChanged, so an Unchanged object that
                    ' is not being tracked becomes Modified here as well.
                    _onlineApplicationLineConsent = value
                    OnPropertyChanged("OnlineApplicationLineConsent")
                End If
            End Set
    End Property

    <DataMember()>  _
    Public Property CapableOfSwimming() As Boolean
        Get
            Return _capableOfSwimming
        End Get
            Set(ByVal value As Boolean)
                ' Object.Equals boxes both Booleans and compares their values. Setting False over
                ' False therefore records nothing, leaves the state alone and raises no event.
                If Not Object.Equals(_capableOfSwimming, value) Then
                    ' The old value is recorded before the field is overwritten. If the two lines
                    ' were swapped, the tracker would receive the new value as the original.
                    ChangeTracker.RecordOriginalValue("CapableOfSwimming", _capableOfSwimming)
                    _capableOfSwimming = value
                    OnPropertyChanged("CapableOfSwimming")
                End If
            End Set
    End Property

    <DataMember()>  _
    Public Property EmergencyHomeTelNo() As String
        Get
            Return _emergencyHomeTelNo
        End Get
            Set(ByVal value As String)
                ' Example: if the field is Nothing and the new value is "", Object.Equals returns
                ' False, so the tracker records Nothing as the original and the state becomes
                ' Modified even though a bound text box may show no visible change.
                If Not Object.Equals(_emergencyHomeTelNo, value) Then
                    ChangeTracker.RecordOriginalValue("EmergencyHomeTelNo", _emergencyHomeTelNo)
                    _emergencyHomeTelNo = value
                    OnPropertyChanged("EmergencyHomeTelNo")
                End If
            End Set
    End Property

    <DataMember()>  _
    Public Property EmergencyWorkTelNo() As String
        Get
            Return _emergencyWorkTelNo
        End Get
            Set(ByVal value As String)
                If Not Object.Equals(_emergencyWorkTelNo, value) Then
                    ChangeTracker.RecordOriginalValue("EmergencyWorkTelNo", _emergencyWorkTelNo)
                    _emergencyWorkTelNo = value
                    OnPropertyChanged("EmergencyWorkTelNo")
                End If
            End Set
    End Property

    <DataMember()>  _
    Public Property EmergencyMobileTelNo() As String
        Get
            Return _emergencyMobileTelNo
        End Get
            Set(ByVal value As String)
                If Not Object.Equals(_emergencyMobileTelNo, value) Then
                    ChangeTracker.RecordOriginalValue("EmergencyMobileTelNo", _emergencyMobileTelNo)
                    _emergencyMobileTelNo = value
                    OnPropertyChanged("EmergencyMobileTelNo")
                End If
            End Set
    End Property

    <DataMember()>  _
    Public Property EmergencyAddress() As String
        Get
            Return _emergencyAddress
        End Get
            Set(ByVal value As String)
                If Not Object.Equals(_emergencyAddress, value) Then
                    ChangeTracker.RecordOriginalValue("EmergencyAddress", _emergencyAddress)
                    _emergencyAddress = value
                    OnPropertyChanged("EmergencyAddress")
                End If
            End Set
    End Property

    <DataMember()>  _
    Public Property AlternateEmergencyTelNo() As String
        Get
            Return _alternateEmergencyTelNo
        End Get
            Set(ByVal value As String)
                If Not Object.Equals(_alternateEmergencyTelNo, value) Then
                    ChangeTracker.RecordOriginalValue("AlternateEmergencyTelNo", _alternateEmergencyTelNo)
                    _alternateEmergencyTelNo = value
                    OnPropertyChanged("AlternateEmergencyTelNo")
                End If
            End Set
    End Property

    <DataMember()>  _
    Public Property AlternateEmergencyAddress() As String
        Get
            Return _alternateEmergencyAddress
        End Get
            Set(ByVal value As String)
                If Not Object.Equals(_alternateEmergencyAddress, value) Then
                    ChangeTracker.RecordOriginalValue("AlternateEmergencyAddress", _alternateEmergencyAddress)
                    _alternateEmergencyAddress = value
                    OnPropertyChanged("AlternateEmergencyAddress")
                End If
            End Set
    End Property

    <DataMember()>  _
    Public Property MedicalCardNumber() As String
        Get
            Return _medicalCardNumber
        End Get
            Set(ByVal value As String)
                If Not Object.Equals(_medicalCardNumber, value) Then
                    ChangeTracker.RecordOriginalValue("MedicalCardNumber", _medicalCardNumber)
                    _medicalCardNumber = value
                    OnPropertyChanged("MedicalCardNumber")
                End If
            End Set
    End Property

    <DataMember()>  _
    Public Property FamilyDoctor() As String
        Get
            Return _familyDoctor
        End Get
            Set(ByVal value As String)
                If Not Object.Equals(_familyDoctor, value) Then
                    ChangeTracker.RecordOriginalValue("FamilyDoctor", _familyDoctor)
                    _familyDoctor = value
                    OnPropertyChanged("FamilyDoctor")
                End If
            End Set
    End Property

    <DataMember()>  _
    Public Property MedicalAsthma() As Boolean
        Get
            Return _medicalAsthma
        End Get
            Set(ByVal value As Boolean)
                If Not Object.Equals(_medicalAsthma, value) Then
                    ChangeTracker.RecordOriginalValue("MedicalAsthma", _medicalAsthma)
                    _medicalAsthma = value
                    OnPropertyChanged("MedicalAsthma")
                End If
            End Set
    End Property

    <DataMember()>  _
    Public Property MedicalChestProblems() As Boolean
        Get
            Return _medicalChestProblems
        End Get
            Set(ByVal value As Boolean)
                If Not Object.Equals(_medicalChestProblems, value) Then
                    ChangeTracker.RecordOriginalValue("MedicalChestProblems", _medicalChestProblems)
                    _medicalChestProblems = value
                    OnPropertyChanged("MedicalChestProblems")
                End If
            End Set
    End Property

    <DataMember()>  _
    Public Property MedicalFainting() As Boolean
        Get
            Return _medicalFainting
        End Get
            Set(ByVal value As Boolean)
                If Not Object.Equals(_medicalFainting, value) Then
                    ChangeTracker.RecordOriginalValue("MedicalFainting", _medicalFainting)
                    _medicalFainting = value
                    OnPropertyChanged("MedicalFainting")
                End If
            End Set
    End Property

    <DataMember()>  _
    Public Property MedicalHeartTrouble() As Boolean
        Get
            Return _medicalHeartTrouble
        End Get
            Set(ByVal value As Boolean)
                If Not Object.Equals(_medicalHeartTrouble, value) Then
                    ChangeTracker.RecordOriginalValue("MedicalHeartTrouble", _medicalHeartTrouble)
                    _medicalHeartTrouble = value
                    OnPropertyChanged("MedicalHeartTrouble")
                End If
            End Set
    End Property

    <DataMember()>  _
    Public Property MedicalTuberculosis() As Boolean
        Get
            Return _medicalTuberculosis
        End Get
            Set(ByVal value As Boolean)
                If Not Object.Equals(_medicalTuberculosis, value) Then
                    ChangeTracker.RecordOriginalValue("MedicalTuberculosis", _medicalTuberculosis)
                    _medicalTuberculosis = value
                    OnPropertyChanged("MedicalTuberculosis")
                End If
            End Set
    End Property

    <DataMember()>  _
    Public Property MedicalBronchitis() As Boolean
        Get
            Return _medicalBronchitis
        End Get
            Set(ByVal value As Boolean)
                If Not Object.Equals(_medicalBronchitis, value) Then
                    ChangeTracker.RecordOriginalValue("MedicalBronchitis", _medicalBronchitis)
                    _medicalBronchitis = value
                    OnPropertyChanged("MedicalBronchitis")
                End If
            End Set
    End Property

    <DataMember()>  _
    Public Property MedicalDiabetes() As Boolean
        Get
            Return _medicalDiabetes
        End Get
            Set(ByVal value As Boolean)
                If Not Object.Equals(_medicalDiabetes, value) Then
                    ChangeTracker.RecordOriginalValue("MedicalDiabetes", _medicalDiabetes)
                    _medicalDiabetes = value
                    OnPropertyChanged("MedicalDiabetes")
                End If
            End Set
    End Property

    <DataMember()>  _
    Public Property MedicalMigraine() As Boolean
        Get
            Return _medicalMigraine
        End Get
            Set(ByVal value As Boolean)
                If Not Object.Equals(_medicalMigraine, value) Then
                    ChangeTracker.RecordOriginalValue("MedicalMigraine", _medicalMigraine)
                    _medicalMigraine = value
                    OnPropertyChanged("MedicalMigraine")
                End If
            End Set
    End Property

    <DataMember()>  _
    Public Property MedicalRaisedBloodPressure() As Boolean
        Get
            Return _medicalRaisedBloodPressure
        End Get
            Set(ByVal value As Boolean)
                If Not Object.Equals(_medicalRaisedBloodPressure, value) Then
                    ChangeTracker.RecordOriginalValue("MedicalRaisedBloodPressure", _medicalRaisedBloodPressure)
                    _medicalRaisedBloodPressure = value
                    OnPropertyChanged("MedicalRaisedBloodPressure")
                End If
            End Set
    End Property

    <DataMember()>  _
    Public Property MedicalDetails() As String
        Get
            Return _medicalDetails
        End Get
            Set(ByVal value As String)
                If Not Object.Equals(_medicalDetails, value) Then
                    ChangeTracker.RecordOriginalValue("MedicalDetails", _medicalDetails)
                    _medicalDetails = value
                    OnPropertyChanged("MedicalDetails")
                End If
            End Set
    End Property

    <DataMember()>  _
    Public Property MedicalEpilepsy() As Boolean
        Get
            Return _medicalEpilepsy
        End Get
            Set(ByVal value As Boolean)
                If Not Object.Equals(_medicalEpilepsy, value) Then
                    ' The Boolean flag and the related text properties are independent. Setting
                    ' this flag to False leaves the syndrome and seizure-pattern strings as they
                    ' were, and no rule here links the values.
                    ChangeTracker.RecordOriginalValue("MedicalEpilepsy", _medicalEpilepsy)
                    _medicalEpilepsy = value
                    OnPropertyChanged("MedicalEpilepsy")
                End If
            End Set
    End Property

    <DataMember()>  _
    Public Property MedicalEpilepsySyndrome() As String
        Get
            Return _medicalEpilepsySyndrome
        End Get
            Set(ByVal value As String)
                If Not Object.Equals(_medicalEpilepsySyndrome, value) Then
                    ChangeTracker.RecordOriginalValue("MedicalEpilepsySyndrome", _medicalEpilepsySyndrome)
                    _medicalEpilepsySyndrome = value
                    OnPropertyChanged("MedicalEpilepsySyndrome")
                End If
            End Set
    End Property

    <DataMember()>  _
    Public Property MedicalEpilepsySeizurePattern() As String
        Get
            Return _medicalEpilepsySeizurePattern
        End Get
            Set(ByVal value As String)
                If Not Object.Equals(_medicalEpilepsySeizurePattern, value) Then
                    ChangeTracker.RecordOriginalValue("MedicalEpilepsySeizurePattern", _medicalEpilepsySeizurePattern)
                    _medicalEpilepsySeizurePattern = value
                    OnPropertyChanged("MedicalEpilepsySeizurePattern")
                End If
            End Set
    End Property

    <DataMember()>  _
    Public Property MedicalAnyOtherCondition() As Boolean
        Get
            Return _medicalAnyOtherCondition
        End Get
            Set(ByVal value As Boolean)
                If Not Object.Equals(_medicalAnyOtherCondition, value) Then
                    ChangeTracker.RecordOriginalValue("MedicalAnyOtherCondition", _medicalAnyOtherCondition)
                    _medicalAnyOtherCondition = value
                    OnPropertyChanged("MedicalAnyOtherCondition")
                End If
            End Set
    End Property

    <DataMember()>  _
    Public Property MedicalAnyOtherConditionDetails() As String
        Get
            Return _medicalAnyOtherConditionDetails
        End Get
            Set(ByVal value As String)
                If Not Object.Equals(_medicalAnyOtherConditionDetails, value) Then
                    ChangeTracker.RecordOriginalValue("MedicalAnyOtherConditionDetails", _medicalAnyOtherConditionDetails)
                    _medicalAnyOtherConditionDetails = value
                    OnPropertyChanged("MedicalAnyOtherConditionDetails")
                End If
            End Set
    End Property

    <DataMember()>  _
    Public Property MedicalAllergy() As Boolean
        Get
            Return _medicalAllergy
        End Get
            Set(ByVal value As Boolean)
                If Not Object.Equals(_medicalAllergy, value) Then
                    ChangeTracker.RecordOriginalValue("MedicalAllergy", _medicalAllergy)
                    _medicalAllergy = value
                    OnPropertyChanged("MedicalAllergy")
                End If
            End Set
    End Property

    <DataMember()>  _
    Public Property MedicalAllergyDetails() As String
        Get
            Return _medicalAllergyDetails
        End Get
            Set(ByVal value As String)
                If Not Object.Equals(_medicalAllergyDetails, value) Then
                    ChangeTracker.RecordOriginalValue("MedicalAllergyDetails", _medicalAllergyDetails)
                    _medicalAllergyDetails = value
                    OnPropertyChanged("MedicalAllergyDetails")
                End If
            End Set
    End Property

    <DataMember()>  _
    Public Property MedicalPoliomyelitisImmunised() As Boolean
        Get
            Return _medicalPoliomyelitisImmunised
        End Get
            Set(ByVal value As Boolean)
                If Not Object.Equals(_medicalPoliomyelitisImmunised, value) Then
                    ChangeTracker.RecordOriginalValue("MedicalPoliomyelitisImmunised", _medicalPoliomyelitisImmunised)
                    _medicalPoliomyelitisImmunised = value
                    OnPropertyChanged("MedicalPoliomyelitisImmunised")
                End If
            End Set
    End Property

    <DataMember()>  _
    Public Property MedicalTetanusImmunised() As Boolean
        Get
            Return _medicalTetanusImmunised
        End Get
            Set(ByVal value As Boolean)
                If Not Object.Equals(_medicalTetanusImmunised, value) Then
                    ChangeTracker.RecordOriginalValue("MedicalTetanusImmunised", _medicalTetanusImmunised)
                    _medicalTetanusImmunised = value
                    OnPropertyChanged("MedicalTetanusImmunised")
                End If
            End Set
    End Property

    <DataMember()>  _
    Public Property MedicalTetanusImmunisedDate() As String
        Get
            Return _medicalTetanusImmunisedDate
        End Get
            Set(ByVal value As String)
                If Not Object.Equals(_medicalTetanusImmunisedDate, value) Then
                    ' Like every value setter, this one reaches ChangeTracker through its getter.
                    ' The first assignment on a fresh object therefore creates a tracker as a side
                    ' effect.
                    ChangeTracker.RecordOriginalValue("MedicalTetanusImmunisedDate", _medicalTetanusImmunisedDate)
                    _medicalTetanusImmunisedDate = value
                    OnPropertyChanged("MedicalTetanusImmunisedDate")
                End If
            End Set
    End Property

    <DataMember()>  _
    Public Property MedicalRegularMedicine() As Boolean
        Get
            Return _medicalRegularMedicine
        End Get
            Set(ByVal value As Boolean)
                If Not Object.Equals(_medicalRegularMedicine, value) Then
                    ChangeTracker.RecordOriginalValue("MedicalRegularMedicine", _medicalRegularMedicine)
                    _medicalRegularMedicine = value
                    OnPropertyChanged("MedicalRegularMedicine")
                End If
            End Set
    End Property

    <DataMember()>  _
    Public Property MedicalRegularMedicineDetails() As String
        Get
            Return _medicalRegularMedicineDetails
        End Get
            Set(ByVal value As String)
                If Not Object.Equals(_medicalRegularMedicineDetails, value) Then
                    ChangeTracker.RecordOriginalValue("MedicalRegularMedicineDetails", _medicalRegularMedicineDetails)
                    _medicalRegularMedicineDetails = value
                    OnPropertyChanged("MedicalRegularMedicineDetails")
                End If
            End Set
    End Property

    <DataMember()>  _
    Public Property MedicalContagiousContact() As Boolean
        Get
            Return _medicalContagiousContact
        End Get
            Set(ByVal value As Boolean)
                If Not Object.Equals(_medicalContagiousContact, value) Then
                    ChangeTracker.RecordOriginalValue("MedicalContagiousContact", _medicalContagiousContact)
                    _medicalContagiousContact = value
                    OnPropertyChanged("MedicalContagiousContact")
                End If
            End Set
    End Property

    <DataMember()>  _
    Public Property MedicalContagiousContactDetails() As String
        Get
            Return _medicalContagiousContactDetails
        End Get
            Set(ByVal value As String)
                If Not Object.Equals(_medicalContagiousContactDetails, value) Then
                    ChangeTracker.RecordOriginalValue("MedicalContagiousContactDetails", _medicalContagiousContactDetails)
                    _medicalContagiousContactDetails = value
                    OnPropertyChanged("MedicalContagiousContactDetails")
                End If
            End Set
    End Property

    <DataMember()>  _
    Public Property MedicalSpecialDietaryNeeds() As String
        Get
            Return _medicalSpecialDietaryNeeds
        End Get
            Set(ByVal value As String)
                If Not Object.Equals(_medicalSpecialDietaryNeeds, value) Then
                    ChangeTracker.RecordOriginalValue("MedicalSpecialDietaryNeeds", _medicalSpecialDietaryNeeds)
                    _medicalSpecialDietaryNeeds = value
                    OnPropertyChanged("MedicalSpecialDietaryNeeds")
                End If
            End Set
    End Property

    <DataMember()>  _
    Public Property MedicalChildcareNeeds() As String
        Get
            Return _medicalChildcareNeeds
        End Get
            Set(ByVal value As String)
                If Not Object.Equals(_medicalChildcareNeeds, value) Then
                    ChangeTracker.RecordOriginalValue("MedicalChildcareNeeds", _medicalChildcareNeeds)
                    _medicalChildcareNeeds = value
                    OnPropertyChanged("MedicalChildcareNeeds")
                End If
            End Set
    End Property

    <DataMember()>  _
    Public Property MedicalAdditionalInformation() As String
        Get
            Return _medicalAdditionalInformation
        End Get
            Set(ByVal value As String)
                If Not Object.Equals(_medicalAdditionalInformation, value) Then
                    ' This is the last of the value properties. Any new property needs the same
                    ' four steps in the same order (equality check, record the original, assign,
                    ' notify) and an entry in GetDataboundProperties.
                    ChangeTracker.RecordOriginalValue("MedicalAdditionalInformation", _medicalAdditionalInformation)
                    _medicalAdditionalInformation = value
                    OnPropertyChanged("MedicalAdditionalInformation")
                End If
            End Set
    End Property

#End Region

#Region "Association Fixup"

#End Region

#Region "Navigation Properties"

#End Region


    ''' <summary>
    ''' Every value setter and the key setter end here, after the field has been updated, so
    ''' listeners that read the property see the new value.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
        ' Only the Unchanged and Modified states move to Modified. An Added object stays Added, so
        ' it is still treated as new, and a Deleted object stays Deleted, so an edit does not
        ' bring it back.
        If (ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted) Then
            ChangeTracker.State = ObjectState.Modified
        End If
        ' Raised on every real change, whatever the tracker state and whether or not tracking is
        ' enabled.
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Raises the notification without touching the tracker state, so changing a navigation
    ''' reference does not by itself mark this entity Modified. No code in this class calls it.
    ''' </summary>
    Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' The event is declared Private but implements the INotifyPropertyChanged member, so
    ''' subscribers attach to it through that interface rather than through the class.
    ''' </summary>
    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

#Region "ChangeTracking"

    ''' <summary>
    ''' Marked DataMember, so DataContractSerializer writes and restores the tracker along with the
    ''' values, including in Clone.
    ''' </summary>
    <DataMember()>
    Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            ' A tracker is created on first use, so reading this property never returns Nothing,
            ' and callers do not have to set one up in advance.
            If _changeTracker Is Nothing Then
                _changeTracker = New ObjectChangeTracker()
                ' The new tracker's ObjectStateChanging event is wired straight away, so a change
                ' to Deleted clears navigation properties even on a tracker this getter created.
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
        End Get
        Set(ByVal value As ObjectChangeTracker)
            ' The handler is removed from the old tracker first, so a tracker that is replaced can
            ' no longer call back into this object.
            If _changeTracker IsNot Nothing Then
                RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            _changeTracker = value
            ' Assigning Nothing leaves no tracker and no handler. The next read of the property
            ' creates a fresh tracker.
            If _changeTracker IsNot Nothing Then
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
        End Set
    End Property
    ''' <summary>
    ''' NonSerialized affects only formatters that use the Serializable attribute.
    ''' DataContractSerializer still carries the tracker through the DataMember property.
    ''' </summary>
    <NonSerialized()>
    Private _changeTracker As ObjectChangeTracker

    ''' <summary>
    ''' Runs before the state change is applied and reacts only when the new state is Deleted. Any
    ''' other transition is ignored.
    ''' </summary>
    Private Sub HandleObjectStateChanging(ByVal sender As Object, ByVal e As ObjectStateChangingEventArgs)
        If e.NewState = ObjectState.Deleted Then
            ClearNavigationProperties()
        End If
    End Sub

    ''' <summary>
    ''' Set to True for the duration of deserialization. No setter in this class reads it, so it
    ''' does not suppress tracker calls during that time.
    ''' </summary>
    Protected Property IsDeserializing() As Boolean
        Get
            Return _isDeserializing
        End Get
        Private Set(ByVal value As Boolean)
            _isDeserializing = value
        End Set
    End Property
    Private _isDeserializing As Boolean

    ''' <summary>
    ''' The serializer calls this before any member is assigned.
    ''' </summary>
    <OnDeserializing()>
    Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
        IsDeserializing = True
    End Sub

    ''' <summary>
    ''' The serializer calls this after all members have been assigned.
    ''' </summary>
    <OnDeserialized()>
    Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
        IsDeserializing = False
        ' Reading ChangeTracker here creates a tracker if the stream had none. Tracking is then
        ' switched on, so after a Clone or any other data-contract read, changing the key outside
        ' the Added state throws.
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    ''' <summary>
    ''' Left empty because the class has no navigation properties. HandleObjectStateChanging calls
    ''' it when the state moves to Deleted, and it is Overridable so that a subclass can release
    ''' references there.
    ''' </summary>
    Protected Overridable Sub ClearNavigationProperties()

    End Sub

#End Region

End Class
End Namespace
