' Holds one assessment record with a code, a position and two integer values. Its base-class
' overrides return AssessmentCode as the description, "tblAssessment" as the table and the
' Assessment Guid as the unique id.
Imports Tortenix.Core
Imports System.Runtime.Serialization

Public Class AssessmentModel
    Inherits RecordCardBaseModel

    <DataMember>
    Public Property Assessment As Guid

    <DataMember>
    Public Property AssessmentCode As String

    <DataMember>
    Public Property Position As Integer

    <DataMember>
    Public Property AssessmentValue As Integer

    <DataMember>
    Public Property NQEQUIV As Integer

    ''' <summary>
    ''' Returns the code rather than a separate description field, so callers that show
    ''' RecordTypeDsc display AssessmentCode.
    ''' </summary>
    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            Return AssessmentCode
        End Get
    End Property

    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            Return "tblAssessment"
        End Get
    End Property

    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return Assessment
        End Get
    End Property

    ''' <summary>
    ''' Every integer field starts at 0 and the code starts empty, so a new record holds no Nothing
    ''' values in these fields.
    ''' </summary>
    Public Sub New()

        Assessment = Guid.NewGuid

        AssessmentCode = ""

        Position = 0

        AssessmentValue = 0

        NQEQUIV = 0

        Archive = False

    End Sub

End Class
