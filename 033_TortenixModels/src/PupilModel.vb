Imports System.Runtime.Serialization

''' <summary>
''' A pupil (tblPupil) as the Pupil proxy reads it and PupilViewModel edits it. It holds the fields
''' of syncPupilModel; the long texts carry _Read and _Reading flags, as they load on first read,
''' and a _Modified flag, as they are saved only when written.
''' </summary>
Public Class PupilModel
    Inherits ContactBaseModel

#Region "Model Properties"

    <DataMember>
    Public Property PupilID As Guid = Guid.NewGuid

    <DataMember>
    Public Property PupilNo As Integer

    <DataMember>
    Public Property DietaryNeeds As String = ""
    <DataMember>
    Public Property DietaryNeeds_Modified As Boolean = False
    <DataMember>
    Public Property DietaryNeeds_Read As Boolean = False
    <DataMember>
    Public Property DietaryNeeds_Reading As Boolean = False

    <DataMember>
    Public Property MedicalNotes As String = ""
    <DataMember>
    Public Property MedicalNotes_Modified As Boolean = False
    <DataMember>
    Public Property MedicalNotes_Read As Boolean = False
    <DataMember>
    Public Property MedicalNotes_Reading As Boolean = False

    <DataMember>
    Public Property MedicalInformationXML As String = ""
    <DataMember>
    Public Property MedicalInformationXML_Modified As Boolean = False
    <DataMember>
    Public Property MedicalInformationXML_Read As Boolean = False
    <DataMember>
    Public Property MedicalInformationXML_Reading As Boolean = False

    <DataMember>
    Public Property UPID As String = ""

    <DataMember>
    Public Property FreeSchoolMeals As Boolean

    <DataMember>
    Public Property SEN As String = ""

    <DataMember>
    Public Property LookedAfterChild As Boolean

    <DataMember>
    Public Property Adult As Boolean

    <DataMember>
    Public Property EducationEstablishment As String = ""

    <DataMember>
    Public Property DisabilityNote As String = ""
    <DataMember>
    Public Property DisabilityNote_Modified As Boolean = False
    <DataMember>
    Public Property DisabilityNote_Read As Boolean = False
    <DataMember>
    Public Property DisabilityNote_Reading As Boolean = False

    <DataMember>
    Public Property Disability1 As Guid?
    <DataMember>
    Public Property Disability2 As Guid?
    <DataMember>
    Public Property Disability3 As Guid?
    <DataMember>
    Public Property Disability4 As Guid?
    <DataMember>
    Public Property Disability5 As Guid?
    <DataMember>
    Public Property Disability6 As Guid?
    <DataMember>
    Public Property Disability7 As Guid?
    <DataMember>
    Public Property Disability8 As Guid?

    <DataMember>
    Public Property SchoolYearOffset As Integer

    <DataMember>
    Public Property BeenInCare As String = ""

    <DataMember>
    Public Property TimeInCare As String = ""

    <DataMember>
    Public Property YoungCarer As Boolean

    <DataMember>
    Public Property Contact1ID As Guid?
    <DataMember>
    Public Property Contact2ID As Guid?
    <DataMember>
    Public Property Contact1RelationshipType As Guid?
    <DataMember>
    Public Property Contact2RelationshipType As Guid?
    <DataMember>
    Public Property ContactShareInfoQuestionDate As Date?
    <DataMember>
    Public Property Contact1ShareInfoAllowed As Boolean
    <DataMember>
    Public Property Contact2ShareInfoAllowed As Boolean

    <DataMember>
    Public Property NationalityCode As String = ""

    <DataMember>
    Public Property EthnicGroup As Guid?

    <DataMember>
    Public Property DOB As Date?

    <DataMember>
    Public Property Gender As String = ""

    <DataMember>
    Public Property ArchivedDate As Date?

#End Region

#Region "RecordCard"

    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            Return PupilNo.ToString
        End Get
    End Property

    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            Return "tblPupil"
        End Get
    End Property

    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return Me.PupilID
        End Get
    End Property

#End Region

#Region "School year"

    ''' <summary>
    ''' V5 keeps only the school year's start month in its configuration, so the academic year
    ''' is taken to start in that month and pupils to start Reception in the year they turn
    ''' five, as in England; the count itself is the current program's
    ''' (Xperios.Models.PupilModel.SchoolYear), -9 where it can't be placed.
    ''' </summary>
    Public Shared Function SchoolYear(StartSchoolYearMonth As Byte, DOB As Date?, SchoolYearOffset As Integer) As Integer
        Return Xperios.Models.PupilModel.SchoolYear(StartSchoolYearMonth, StartSchoolYearMonth, DOB, SchoolYearOffset, 5)
    End Function

    ''' <summary>
    ''' The school year as shown: Nursery, Reception or the year number, with the English labels
    ''' of the current program's SchoolYearDsc; V5's configuration names its culture but no
    ''' education system.
    ''' </summary>
    Public Shared Function SchoolYearDsc(CultureCode As String, StartSchoolYearMonth As Byte, DOB As Date?, SchoolYearOffset As Integer) As String
        Return Xperios.Models.PupilModel.SchoolYearDsc(Xperios.Models.ConfigurationModel.EducationSystemEnum.English, StartSchoolYearMonth, StartSchoolYearMonth, 5, DOB, SchoolYearOffset)
    End Function

    ''' <summary>
    ''' The school year the date of birth alone gives (offset 0), on the same English terms as SchoolYear.
    ''' </summary>
    Public Shared Function SchoolYearFromAge(StartSchoolYearMonth As Byte, DOB As Date) As Integer
        Return Xperios.Models.PupilModel.SchoolYearFromAge(StartSchoolYearMonth, StartSchoolYearMonth, 5, DOB)
    End Function

    ''' <summary>
    ''' The school years offered for choice, keyed as SchoolYear counts them, with the 32767
    ''' "Not currently at School" entry V5's pupil card stores unchanged.
    ''' </summary>
    Public Shared Function GetSchoolYears(CultureCode As String) As Dictionary(Of Integer, String)
        Return Xperios.Models.PupilModel.GetSchoolYears(Xperios.Models.ConfigurationModel.EducationSystemEnum.English, True)
    End Function

#End Region

End Class
