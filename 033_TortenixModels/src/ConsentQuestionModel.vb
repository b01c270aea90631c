' Holds one consent question's text and numeric settings as serialised members. It plugs into the
' record-card base by reporting its description, a fixed table name and its own Guid as the record
' key.
Imports Tortenix.Core
Imports System.Runtime.Serialization

Public Class ConsentQuestionModel
    Inherits RecordCardBaseModel

    <DataMember>
    Public Property ConsentQuestion As Guid
    <DataMember>
    Public Property ConsentQuestionDsc As String
    <DataMember>
    Public Property ConsentQuestionPositive As String
    <DataMember>
    Public Property ConsentQuestionNegative As String
    <DataMember>
    Public Property ConsentQuestionAdditionalText As String
    <DataMember>
    Public Property ContactCategory As Integer
    <DataMember>
    Public Property MinorOrAdult As Byte
    <DataMember>
    Public Property ValidMonths As Byte
    <DataMember>
    Public Property OrderBy As Integer

    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            Return ConsentQuestionDsc

        End Get
    End Property

    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            Return "tblConsentQuestion"
        End Get
    End Property

    ''' <summary>
    ''' The key is the ConsentQuestion Guid itself, so reassigning that property changes the
    ''' record's identity.
    ''' </summary>
    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return ConsentQuestion
        End Get

    End Property

    ''' <summary>
    ''' Each new instance gets a fresh Guid and empty strings rather than Nothing; Archive is
    ''' inherited from the base and starts False.
    ''' </summary>
    Public Sub New()
        ConsentQuestion = Guid.NewGuid()
        ConsentQuestionDsc = ""
        ConsentQuestionPositive = ""
        ConsentQuestionNegative = ""
        ConsentQuestionAdditionalText = ""
        ContactCategory = 0
        MinorOrAdult = 0
        ValidMonths = 0
        OrderBy = 0
        Archive = False
    End Sub
End Class
