Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports System.Collections.ObjectModel

Public Class LKPupilExamViewModel
    Inherits LKBaseViewModel
    Implements ILKPupilExamViewModel

    Public Property LKPupilExamModel() As LKPupilExamModel Implements ILKPupilExamViewModel.LKPupilExamModel

    Public Overrides ReadOnly Property ID() As Guid
        Get
            If Bootstrapper.isDesignMode OrElse LKPupilExamModel Is Nothing Then Return Guid.Empty
            Return LKPupilExamModel.ID
        End Get
    End Property

    Public ReadOnly Property [PupilExam]() As Guid
        Get
            If Bootstrapper.isDesignMode OrElse LKPupilExamModel Is Nothing Then Return Nothing
            Return LKPupilExamModel.PupilExam
        End Get
    End Property

    Public ReadOnly Property [ExamCode]() As String Implements ILKPupilExamViewModel.ExamCode
        Get
            If Bootstrapper.isDesignMode OrElse LKPupilExamModel Is Nothing Then Return Nothing
            Return LKPupilExamModel.ExamCode
        End Get
    End Property

    Public ReadOnly Property [RetakeNo]() As Integer Implements ILKPupilExamViewModel.RetakeNo
        Get
            If Bootstrapper.isDesignMode OrElse LKPupilExamModel Is Nothing Then Return Nothing
            Return LKPupilExamModel.RetakeNo
        End Get
    End Property

    Public ReadOnly Property [ExamFee]() As Decimal Implements ILKPupilExamViewModel.ExamFee
        Get
            If Bootstrapper.isDesignMode OrElse LKPupilExamModel Is Nothing Then Return Nothing
            Return LKPupilExamModel.ExamFee
        End Get
    End Property

    Public ReadOnly Property [AccompanistFee]() As Decimal Implements ILKPupilExamViewModel.AccompanistFee
        Get
            If Bootstrapper.isDesignMode OrElse LKPupilExamModel Is Nothing Then Return Nothing
            Return LKPupilExamModel.AccompanistFee
        End Get
    End Property

    Public ReadOnly Property [VenueFee]() As Decimal Implements ILKPupilExamViewModel.VenueFee
        Get
            If Bootstrapper.isDesignMode OrElse LKPupilExamModel Is Nothing Then Return Nothing
            Return LKPupilExamModel.VenueFee
        End Get
    End Property

    Public ReadOnly Property [DateOfExam]() As Date? Implements ILKPupilExamViewModel.DateOfExam
        Get
            If Bootstrapper.isDesignMode OrElse LKPupilExamModel Is Nothing Then Return Nothing
            Return LKPupilExamModel.DateOfExam
        End Get
    End Property

    Public ReadOnly Property [TimeOfExam]() As Date? Implements ILKPupilExamViewModel.TimeOfExam
        Get
            If Bootstrapper.isDesignMode OrElse LKPupilExamModel Is Nothing Then Return Nothing
            Return LKPupilExamModel.TimeOfExam
        End Get
    End Property

    Public ReadOnly Property [Length]() As Integer Implements ILKPupilExamViewModel.Length
        Get
            If Bootstrapper.isDesignMode OrElse LKPupilExamModel Is Nothing Then Return Nothing
            Return LKPupilExamModel.Length
        End Get
    End Property

    Public ReadOnly Property [Notes]() As String Implements ILKPupilExamViewModel.Notes
        Get
            If Bootstrapper.isDesignMode OrElse LKPupilExamModel Is Nothing Then Return Nothing
            Return LKPupilExamModel.Notes
        End Get
    End Property

    Public ReadOnly Property [Accepted]() As Boolean Implements ILKPupilExamViewModel.Accepted
        Get
            If Bootstrapper.isDesignMode OrElse LKPupilExamModel Is Nothing Then Return Nothing
            Return LKPupilExamModel.Accepted
        End Get
    End Property

    Public ReadOnly Property [LevelAchieved]() As String Implements ILKPupilExamViewModel.LevelAchieved
        Get
            If Bootstrapper.isDesignMode OrElse LKPupilExamModel Is Nothing Then Return Nothing
            Return LKPupilExamModel.LevelAchieved
        End Get
    End Property

    Public ReadOnly Property [LastLetter]() As Integer Implements ILKPupilExamViewModel.LastLetter
        Get
            If Bootstrapper.isDesignMode OrElse LKPupilExamModel Is Nothing Then Return Nothing
            Return LKPupilExamModel.LastLetter
        End Get
    End Property

    Public ReadOnly Property [PupilID]() As Guid Implements ILKPupilExamViewModel.PupilID
        Get
            If Bootstrapper.isDesignMode OrElse LKPupilExamModel Is Nothing Then Return Nothing
            Return LKPupilExamModel.PupilID
        End Get
    End Property

    Public ReadOnly Property [ExamBoard]() As Guid Implements ILKPupilExamViewModel.ExamBoard
        Get
            If Bootstrapper.isDesignMode OrElse LKPupilExamModel Is Nothing Then Return Nothing
            Return LKPupilExamModel.ExamBoard
        End Get
    End Property

    Public ReadOnly Property [TeacherID]() As Guid? Implements ILKPupilExamViewModel.TeacherID
        Get
            If Bootstrapper.isDesignMode OrElse LKPupilExamModel Is Nothing Then Return Nothing
            Return LKPupilExamModel.TeacherID
        End Get
    End Property

    Public ReadOnly Property [Grade]() As String Implements ILKPupilExamViewModel.Grade
        Get
            If Bootstrapper.isDesignMode OrElse LKPupilExamModel Is Nothing Then Return Nothing
            Return LKPupilExamModel.Grade
        End Get
    End Property

    Public Overrides ReadOnly Property Archive() As Boolean
        Get
            If Bootstrapper.isDesignMode OrElse LKPupilExamModel Is Nothing Then Return False
            Return LKPupilExamModel.Archive
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName() As String
        Get
            Dim Str As String = GetDisplayName()
            If Str = "" Then Str = ExamCode
            Return Str
        End Get
    End Property

    Public Overrides ReadOnly Property AbbrvDsc() As String
        Get
            Dim Str As String = GetAbbrv()
            If Str = "" Then Str = CoreFunctions.GetAbbreviation(DisplayName)
            Return Str
        End Get
    End Property

    Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)
        Dim proxy = New PupilExamProxy()
        Dim Result = Await proxy.PupilExamLookupItemAsync(ID, False)
        ' On failure the current model is kept unchanged.
        If Not Result.Success Then Return Result.ToServerReplyContext()
        LKPupilExamModel = Result.Model
        Return New ServerReplyContext()
    End Function

End Class
