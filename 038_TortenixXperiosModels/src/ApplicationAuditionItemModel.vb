' Holds one audition entry as serializable properties, each a plain pass-through to a private
' field with no checks or side effects. The constructor is the only logic here. It gives the entry
' a fresh random key and puts every other member into its empty state. Required links are
' non-nullable Guids that start as Guid.Empty, while optional links and texts start as Nothing.
Option Explicit On
Option Strict On

Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

''' <summary>
''' Class ApplicationAuditionItemModel 
''' </summary>
Public Class ApplicationAuditionItemModel
    Inherits Core.ListBaseModel

#Region "Class Variables"
    ''' <summary>
    ''' Identifying key. Unlike the other Guid members, the constructor never leaves it empty: it
    ''' fills it with a new random Guid.
    ''' </summary>
    Private _ApplicationAuditionItem As System.Guid
    ''' <summary>
    ''' ApplicationLine and AuditionItem are non-nullable, so their unset state is Guid.Empty rather
    ''' than Nothing. Code testing for a missing link has to compare against Guid.Empty.
    ''' </summary>
    Private _ApplicationLine As System.Guid
    Private _AuditionItem As System.Guid
    ''' <summary>
    ''' Optional links use Nullable(Of Guid). HasValue is False until a value is assigned, which
    ''' keeps "not chosen" distinct from a Guid.Empty value.
    ''' </summary>
    Private _Genre As System.Nullable(Of System.Guid)
    Private _Subject As System.Nullable(Of System.Guid)
    Private _ExamBoard As System.Nullable(Of System.Guid)
    Private _ExamBoardGrade As System.Nullable(Of System.Guid)
    Private _ExamBoardGradeCurrentEstimate As System.Nullable(Of System.Guid)
    ''' <summary>
    ''' Plain nullable year number. Nothing here limits its range, so any Integer, including zero or
    ''' a negative number, is stored as given.
    ''' </summary>
    Private _ExamYear As System.Nullable(Of Integer)
    Private _LearningDuration As System.Nullable(Of System.Guid)
    ''' <summary>
    ''' Free-text fields that may hold Nothing, an empty string or any text, so callers reading them
    ''' need to allow for Nothing.
    ''' </summary>
    Private _CurrentlyLearningAt As System.String
    Private _CurrentTeacherName As System.String
#End Region ' Class Fields

#Region "Constructor"
    Public Sub New()
        ' Each construction draws a new Guid, so separately created instances get different keys.
        ' To represent an existing entry, the key has to be assigned after construction, replacing
        ' this one.
        Me.ApplicationAuditionItem = System.Guid.NewGuid
        Me.ApplicationLine = System.Guid.Empty
        Me.AuditionItem = System.Guid.Empty
        ' Assigning Nothing to a Nullable(Of Guid) leaves it without a value, and to a String
        ' leaves it Nothing. These lines restate the field defaults explicitly through the
        ' setters.
        Me.Genre = Nothing
        Me.Subject = Nothing
        Me.ExamBoard = Nothing
        Me.ExamBoardGrade = Nothing
        Me.ExamBoardGradeCurrentEstimate = Nothing
        Me.ExamYear = Nothing
        Me.LearningDuration = Nothing
        Me.CurrentlyLearningAt = Nothing
        Me.CurrentTeacherName = Nothing
    End Sub
#End Region ' Constructor

#Region "Properties"
    ''' <summary>
    ''' Each property below is a direct get/set over its field with no validation or change
    ''' notification, so any value, including Guid.Empty or Nothing, is accepted as is.
    ''' </summary>
    <DataMember()>
    Public Property ApplicationAuditionItem() As System.Guid
        Get
            Return Me._ApplicationAuditionItem
        End Get
        Set(value As System.Guid)
            Me._ApplicationAuditionItem = value
        End Set
    End Property

    <DataMember()>
    Public Property ApplicationLine() As System.Guid
        Get
            Return Me._ApplicationLine
        End Get
        Set(value As System.Guid)
            Me._ApplicationLine = value
        End Set
    End Property

    <DataMember()>
    Public Property AuditionItem() As System.Guid
        Get
            Return Me._AuditionItem
        End Get
        Set(value As System.Guid)
            Me._AuditionItem = value
        End Set
    End Property

    <DataMember()>
    Public Property Genre() As System.Nullable(Of System.Guid)
        Get
            Return Me._Genre
        End Get
        Set(value As System.Nullable(Of System.Guid))
            Me._Genre = value
        End Set
    End Property

    <DataMember()>
    Public Property Subject() As System.Nullable(Of System.Guid)
        Get
            Return Me._Subject
        End Get
        Set(value As System.Nullable(Of System.Guid))
            Me._Subject = value
        End Set
    End Property

    <DataMember()>
    Public Property ExamBoard() As System.Nullable(Of System.Guid)
        Get
            Return Me._ExamBoard
        End Get
        Set(value As System.Nullable(Of System.Guid))
            Me._ExamBoard = value
        End Set
    End Property

    <DataMember()>
    Public Property ExamBoardGrade() As System.Nullable(Of System.Guid)
        Get
            Return Me._ExamBoardGrade
        End Get
        Set(value As System.Nullable(Of System.Guid))
            Me._ExamBoardGrade = value
        End Set
    End Property

    <DataMember()>
    Public Property ExamBoardGradeCurrentEstimate() As System.Nullable(Of System.Guid)
        Get
            Return Me._ExamBoardGradeCurrentEstimate
        End Get
        Set(value As System.Nullable(Of System.Guid))
            Me._ExamBoardGradeCurrentEstimate = value
        End Set
    End Property

    <DataMember()>
    Public Property ExamYear() As System.Nullable(Of Integer)
        Get
            Return Me._ExamYear
        End Get
        Set(value As System.Nullable(Of Integer))
            Me._ExamYear = value
        End Set
    End Property

    <DataMember()>
    Public Property LearningDuration() As System.Nullable(Of System.Guid)
        Get
            Return Me._LearningDuration
        End Get
        Set(value As System.Nullable(Of System.Guid))
            Me._LearningDuration = value
        End Set
    End Property

    <DataMember()>
    Public Property CurrentlyLearningAt() As System.String
        Get
            Return Me._CurrentlyLearningAt
        End Get
        Set(value As System.String)
            Me._CurrentlyLearningAt = value
        End Set
    End Property

    <DataMember()>
    Public Property CurrentTeacherName() As System.String
        Get
            Return Me._CurrentTeacherName
        End Get
        Set(value As System.String)
            Me._CurrentTeacherName = value
        End Set
    End Property

#End Region ' Properties
End Class
