' Models a teacher record on top of the contact base model, keyed by the same Guid as its contact,
' and owns two child lists: FTE entries and qualifications. The constructor gives every field a
' neutral default and creates both lists, so the Add functions can be called straight away on a
' new instance. Each Add function builds a child, stamps it with this teacher's TeacherID and
' appends it, then returns it for the caller to fill in. The three overridden read-only properties
' report the table name, the unique ID and a description for the base type.
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class TeacherModel
  Inherits ContactBaseModel

  ''' <summary>
  ''' ContractBasis stores this as its Integer value, so with implicit numbering Claims is 0,
  ''' Contract 1 and SubContract 2; inserting or reordering members changes what saved numbers mean.
  ''' </summary>
  Public Enum ContractBasisEnum
    Claims
    Contract
    SubContract
  End Enum

#Region " Properties "
  <DataMember> Public Property TeacherID As Guid
  <DataMember> Public Property DateStarted As Date?
  <DataMember> Public Property DateFinished As Date?
  <DataMember> Public Property PayReference As String
  <DataMember> Public Property ContractBasis As Integer
  <DataMember> Public Property QualifiedTeacher As Boolean
  <DataMember> Public Property DfEENo As String
  <DataMember> Public Property TravelBase As String
  <DataMember> Public Property StdPayCode As String
  <DataMember> Public Property BackPayCode As String
  <DataMember> Public Property SickPayCode As String
  <DataMember> Public Property ExpensesCode As String
  <DataMember> Public Property Area As Guid?
  <DataMember> Public Property Faculty As Guid?
  <DataMember> Public Property TeacherContract As Guid?
  <DataMember> Public Property LineManager As Guid?
  <DataMember> Public Property BioText As String
  <DataMember> Public Property BioText_Modified As Boolean
  <DataMember> Public Property BioText_Read As Boolean
  <DataMember> Public Property BioText_Reading As Boolean
  <DataMember> Public Property VisionModerator As Boolean
  <DataMember> Public Property VisionAdministrator As Boolean
  <DataMember> Public Property DBSCheck As Date?
  <DataMember> Public Property DBSCheckSubmit As Date?
  <DataMember> Public Property DBSCheckRef As String
  <DataMember> Public Property DBSFormSentToContactDate As Date?
  <DataMember> Public Property DBSFormReturnedFromContactDate As Date?
  <DataMember> Public Property DBSCheckNotes As String
  <DataMember> Public Property BOPAExpires As Date?
  <DataMember> Public Property BOPALocalAuthority As Guid?

  <DataMember> Public Property NINumber As String
  <DataMember> Public Property JobRole As Guid?
  <DataMember> Public Property VisionLicenceAllocated As Boolean
  <DataMember> Public Property AppraiseLicenceAllocated As Boolean

  <DataMember> Public Property ArchivedDate As Date?

  ' Sub Collections
  <DataMember> Public Property TeacherFTEModels As List(Of TeacherFTEModel)
  <DataMember> Public Property TeacherQualificationModels As List(Of TeacherQualificationModel)


  ''' <summary>
  ''' DateStarted is nullable, so a teacher with no start date yields an empty string here rather
  ''' than an error.
  ''' </summary>
  Public Overrides ReadOnly Property RecordTypeDsc As String
    Get
      Return DateStarted.ToString
    End Get
  End Property

  Public Overrides ReadOnly Property RecordTypeTable As String
    Get
      Return "tblTeacher"
    End Get
  End Property

  Public Overrides ReadOnly Property RecordUniqueID As Guid
    Get
      Return TeacherID
    End Get
  End Property


#End Region 'Properties


#Region " Constructors "

  Public Sub New()

    MyBase.New()

    ' This runs after MyBase.New so that ContactModel, read from the base, is already in place;
    ' the teacher thus shares its ID with its contact.
    TeacherID = Me.ContactModel.ContactID
    DateStarted = Nothing
    DateFinished = Nothing
    PayReference = ""
    ContractBasis = ContractBasisEnum.Claims
    QualifiedTeacher = False
    DfEENo = ""
    TravelBase = ""
    StdPayCode = ""
    BackPayCode = ""
    SickPayCode = ""
    ExpensesCode = ""
    Area = Nothing
    Faculty = Nothing
    TeacherContract = Nothing
    LineManager = Nothing
    BioText = ""
    BioText_Modified = False
    BioText_Read = False
    BioText_Reading = False
    VisionModerator = False
    VisionAdministrator = False
    DBSCheck = Nothing
    DBSCheckSubmit = Nothing
    DBSCheckRef = ""
    DBSFormSentToContactDate = Nothing
    DBSFormReturnedFromContactDate = Nothing
    DBSCheckNotes = ""
    BOPAExpires = Nothing
    BOPALocalAuthority = Nothing
    NINumber = ""
    JobRole = Nothing
    VisionLicenceAllocated = False
    AppraiseLicenceAllocated = False
    Archive = False
    ArchivedDate = Nothing

    ' Dependents 
    TeacherFTEModels = New List(Of TeacherFTEModel)
    TeacherQualificationModels = New List(Of TeacherQualificationModel)

  End Sub

  Public Function AddTeacherFTE() As TeacherFTEModel
    Dim oTFTE As New TeacherFTEModel

    ' The ID is copied at the moment of adding, so a later change to TeacherID is not carried to
    ' children already in the list.
    oTFTE.TeacherID = TeacherID

    ' Add to collection
    Me.TeacherFTEModels.Add(oTFTE)

    Return oTFTE
  End Function

  Public Function AddTeacherQualification() As TeacherQualificationModel
    Dim oTQ As New TeacherQualificationModel

    ' Qualifications take the teacher's ID only at the time they are added, like FTE entries.
    oTQ.TeacherID = TeacherID

    ' Add to collection
    Me.TeacherQualificationModels.Add(oTQ)

    Return oTQ
  End Function

#End Region 'Constructors

End Class
