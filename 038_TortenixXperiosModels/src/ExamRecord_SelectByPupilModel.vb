' Holds one exam result row for a pupil as serializable properties, each a direct get/set over a
' private field with no validation. The constructor gives the row a new random key, Guid.Empty for
' the pupil key, the current time as the pass date and empty strings for code, notes and level. It
' leaves the board name, grade description and subject description as Nothing, so code reading a
' default instance must treat those three strings as possibly null, while the other text
' properties can be used as strings at once.
Imports Tortenix.Xperios.Core

''' <summary>
''' <para><b>Handcrafted</b></para>
''' <para>Model for spExamRecord_SelectByPupil stored procedure.</para>
''' </summary>
Public Class ExamRecord_SelectByPupilModel
    Inherits ListBaseModel

    #Region "Data"
    Private _ExamRecord As Guid
    ''' <summary>ExamRecord.</summary>
    ''' <returns>Guid.</returns>
    <Runtime.Serialization.DataMember()>
    Public Property ExamRecord() As Guid
        Get
            Return _ExamRecord
        End Get
        Set
            _ExamRecord = Value
        End Set
    End Property

    Private _PupilID As Guid
    ''' <summary>PupilID.</summary>
    ''' <returns>Guid.</returns>
    <Runtime.Serialization.DataMember()>
    Public Property PupilID() As Guid
        Get
            Return _PupilID
        End Get
        Set
            _PupilID = Value
        End Set
    End Property

    ''' <summary>
    ''' [String] is the escaped identifier for the same System.String type, so these properties
    ''' behave exactly like ones declared As String.
    ''' </summary>
    Private _ExamCode As [String]
    ''' <summary>ExamCode.</summary>
    ''' <returns>[String].</returns>
    <Runtime.Serialization.DataMember()>
    Public Property ExamCode() As [String]
        Get
            Return _ExamCode
        End Get
        Set
            _ExamCode = Value
        End Set
    End Property

    ''' <summary>
    ''' Defaults to the moment of construction, including the time of day, not midnight of the
    ''' current date.
    ''' </summary>
    Private _DatePassed As Date
    ''' <summary>DatePassed.</summary>
    ''' <returns>Date.</returns>
    <Runtime.Serialization.DataMember()>
    Public Property DatePassed() As Date
        Get
            Return _DatePassed
        End Get
        Set
            _DatePassed = Value
        End Set
    End Property

    Private _Notes As [String]
    ''' <summary>Notes.</summary>
    ''' <returns>[String].</returns>
    <Runtime.Serialization.DataMember()>
    Public Property Notes() As [String]
        Get
            Return _Notes
        End Get
        Set
            _Notes = Value
        End Set
    End Property

    Private _LevelAchieved As [String]
    ''' <summary>LevelAchieved.</summary>
    ''' <returns>[String].</returns>
    <Runtime.Serialization.DataMember()>
    Public Property LevelAchieved() As [String]
        Get
            Return _LevelAchieved
        End Get
        Set
            _LevelAchieved = Value
        End Set
    End Property

    ''' <summary>
    ''' Unlike ExamCode, Notes and LevelAchieved, this starts as Nothing, as do ExamBoardGradeDsc
    ''' and SubjectDsc; String.IsNullOrEmpty covers both the unset and the empty case when testing
    ''' them.
    ''' </summary>
    Private _ExamBoardName As [String]
    ''' <summary>ExamBoardName.</summary>
    ''' <returns>[String].</returns>
    <Runtime.Serialization.DataMember()>
    Public Property ExamBoardName() As [String]
        Get
            Return _ExamBoardName
        End Get
        Set
            _ExamBoardName = Value
        End Set
    End Property

    Private _ExamBoardGradeDsc As [String]
    ''' <summary>ExamBoardGradeDsc.</summary>
    ''' <returns>[String].</returns>
    <Runtime.Serialization.DataMember()>
    Public Property ExamBoardGradeDsc() As [String]
        Get
            Return _ExamBoardGradeDsc
        End Get
        Set
            _ExamBoardGradeDsc = Value
        End Set
    End Property

    Private _SubjectDsc As [String]
    ''' <summary>SubjectDsc.</summary>
    ''' <returns>[String].</returns>
    <Runtime.Serialization.DataMember()>
    Public Property SubjectDsc() As [String]
        Get
            Return _SubjectDsc
        End Get
        Set
            _SubjectDsc = Value
        End Set
    End Property
#End Region

#Region "Constructors"
    ''' <summary>
    ''' Creates the object with default values.
    ''' </summary>
    Public Sub New()
        ExamRecord = Guid.NewGuid()
        ' PupilID is a non-nullable Guid, so its starting value is Guid.Empty rather than Nothing.
        PupilID = Guid.Empty
        ExamCode = ""
        DatePassed = Date.Now()
        Notes = ""
        LevelAchieved = ""
        ExamBoardName = Nothing
        ExamBoardGradeDsc = Nothing
        SubjectDsc = Nothing
    End Sub
#End Region

End Class
