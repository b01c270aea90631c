' Holds one scheduled exam slot row: the applicant key, the session description, the slot time, a
' duration and a first and last name. All are serializable properties that pass values straight
' through their private fields. The constructor starts with a new random key, empty strings for
' text, zero duration and the current time for the slot.
Imports Tortenix.Xperios.Core

''' <summary>
''' <para><b>Auto-coded</b></para>
''' <para>Model for spExamSessionApplicant_SelectExamsByDateRange stored procedure.</para>
''' </summary>
Public Class ExamSessionApplicant_SelectExamsByDateRangeModel
    Inherits ListBaseModel

    #Region "Data"
    Private _ExamSessionApplicant As Guid
    ''' <summary>ExamSessionApplicant.</summary>
    ''' <returns>Guid.</returns>
    <Runtime.Serialization.DataMember()>
    Public Property ExamSessionApplicant() As Guid
        Get
            Return _ExamSessionApplicant
        End Get
        Set
            _ExamSessionApplicant = Value
        End Set
    End Property

    Private _ExamSessionDsc As String
    ''' <summary>ExamSessionDsc.</summary>
    ''' <returns>String.</returns>
    <Runtime.Serialization.DataMember()>
    Public Property ExamSessionDsc() As String
        Get
            Return _ExamSessionDsc
        End Get
        Set
            _ExamSessionDsc = Value
        End Set
    End Property

    ''' <summary>
    ''' Defaults to the full current date and time at construction, not to a rounded slot boundary.
    ''' </summary>
    Private _SlotTime As Date
    ''' <summary>SlotTime.</summary>
    ''' <returns>Date.</returns>
    <Runtime.Serialization.DataMember()>
    Public Property SlotTime() As Date
        Get
            Return _SlotTime
        End Get
        Set
            _SlotTime = Value
        End Set
    End Property

    ''' <summary>
    ''' Plain Integer with no unit stated in this code; it starts at 0, and the setter stores any
    ''' Integer value as given without range checks.
    ''' </summary>
    Private _Duration As Integer
    ''' <summary>Duration.</summary>
    ''' <returns>Integer.</returns>
    <Runtime.Serialization.DataMember()>
    Public Property Duration() As Integer
        Get
            Return _Duration
        End Get
        Set
            _Duration = Value
        End Set
    End Property

    Private _FirstName As String
    ''' <summary>FirstName.</summary>
    ''' <returns>String.</returns>
    <Runtime.Serialization.DataMember()>
    Public Property FirstName() As String
        Get
            Return _FirstName
        End Get
        Set
            _FirstName = Value
        End Set
    End Property

    Private _LastName As String
    ''' <summary>LastName.</summary>
    ''' <returns>String.</returns>
    <Runtime.Serialization.DataMember()>
    Public Property LastName() As String
        Get
            Return _LastName
        End Get
        Set
            _LastName = Value
        End Set
    End Property
#End Region

#Region "Constructors"
    ''' <summary>
    ''' Creates the object with default values.
    ''' </summary>
    Public Sub New()
        ExamSessionApplicant = Guid.NewGuid()
        ExamSessionDsc = ""
        SlotTime = Date.Now()
        Duration = 0
        FirstName = ""
        LastName = ""
    End Sub
#End Region

End Class
