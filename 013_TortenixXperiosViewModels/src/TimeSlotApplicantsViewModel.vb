' Backs one column of applicants on a drag-and-drop time-slot board, serving either an audition or
' an exam session depending on IsAudition. When TimeSlotGuid is set, the heading and the
' over-capacity flag come from the owner's matching time slot; otherwise the column is labelled as
' unallocated. Drag permission and both drop checks and drop execution are passed on to the owning
' audition or exam session view model. IsAudition and the matching owner must be set before these
' members are read.
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class TimeSlotApplicantsViewModel
    Inherits BaseViewModel
    Implements IDragAndDropCollectionViewModel
    Public Property IsAudition As Boolean
    Public Property AuditionViewModel As AuditionViewModel
    Public Property ExamSessionViewModel As ExamSessionViewModel
    Public Property ApplicantList As List(Of IPupilActivityViewModel)
    Public Property TimeSlotGuid As Guid?
    Private m_ColLabel As String
    Public ReadOnly Property ColLabel As String
        Get
            If TimeSlotGuid IsNot Nothing Then
                If IsAudition Then
                    ' Searches the full VmList rather than the filtered list that
                    ' ExceededAvailable uses.
                    Dim timeslot = AuditionViewModel.AuditionTimeSlotViewModelCollection.VmList.Where(Function(x) x.AuditionTimeSlot = TimeSlotGuid).FirstOrDefault()
                    ' The "f" format gives the long date with short time, followed by count over
                    ' capacity; for example, 3 applicants in a slot with 5 spaces gives a suffix
                    ' of " (3/5)".
                    Return timeslot.SlotTime.ToString("f") & " (" & ApplicantList.Count & "/" & timeslot.AvailableSpaces & ")"
                Else
                    Dim timeslot = ExamSessionViewModel.ExamSessionTimeSlotViewModelCollection.VmList.Where(Function(x) x.ExamSessionTimeSlot = TimeSlotGuid).FirstOrDefault()

                    Return timeslot.SlotTime.ToString("f") & " (" & ApplicantList.Count & "/" & timeslot.AvailableSpaces & ")"
                End If
            Else

                ' An unallocated column has no capacity, so only the applicant count is shown.
                Return XperiosLanguage.GetLanguageString("Unallocated", "Unallocated") & " (" & ApplicantList.Count() & ")"
            End If
        End Get
    End Property
    Public ReadOnly Property ExceededAvailable_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("ExceededAvailable", "This Time Slot has exceeded the number of Available spaces")
        End Get
    End Property
    ''' <summary>
    ''' Returns False when there is no slot Guid, no owner or collection, or no match in the
    ''' filtered list. Otherwise the comparison is strict: 6 applicants against 5 spaces gives True,
    ''' but 5 against 5 gives False.
    ''' </summary>
    Public ReadOnly Property ExceededAvailable As Boolean
        Get
            If TimeSlotGuid IsNot Nothing Then
                If IsAudition Then
                    If AuditionViewModel IsNot Nothing AndAlso AuditionViewModel.AuditionTimeSlotViewModelCollection IsNot Nothing Then
                        ' FirstOrDefault() gives Nothing when no slot in the
                        ' filtered list matches TimeSlotGuid.
                        Dim timeslot = AuditionViewModel.AuditionTimeSlotViewModelCollection.VmFilteredList.Where(Function(x) x.AuditionTimeSlot = TimeSlotGuid).FirstOrDefault()
                        Return timeslot IsNot Nothing AndAlso ApplicantList.Count > timeslot.AvailableSpaces
                    End If
                Else
                    If ExamSessionViewModel IsNot Nothing AndAlso ExamSessionViewModel.ExamSessionTimeSlotViewModelCollection IsNot Nothing Then
                        Dim timeslot = ExamSessionViewModel.ExamSessionTimeSlotViewModelCollection.VmFilteredList.Where(Function(x) x.ExamSessionTimeSlot = TimeSlotGuid).FirstOrDefault()
                        Return timeslot IsNot Nothing AndAlso ApplicantList.Count > timeslot.AvailableSpaces
                    End If
                End If
            End If
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The getter reads the owner's current value. The setter stores the value in m_AllowDrag and
    ''' raises the AllowDrag notification only when ChangePropertyValue returns True.
    ''' </summary>
    Public Property AllowDrag As Boolean Implements IDragAndDropCollectionViewModel.AllowDrag
        Get
            If IsAudition Then
                Return AuditionViewModel.AllowDrag
            Else
                Return ExamSessionViewModel.AllowDrag
            End If
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_AllowDrag, value, "") Then
                RaisePropertyChanged("AllowDrag")
            End If
        End Set
    End Property
    Private m_AllowDrag As Boolean

    ''' <summary>
    ''' The command is built on first read through the factory resolved from Bootstrapper, then
    ''' cached, so every later read returns the same instance.
    ''' </summary>
    Public ReadOnly Property DropCommandCommand As Object Implements IDragAndDropCollectionViewModel.DropCommandCommand
        Get
            If m_DropCommandCommand Is Nothing Then
                Dim mInstanceCommandFactory As ICommandFactory = CType(Bootstrapper.Resolve(GetType(ICommandFactory)), ICommandFactory)
                m_DropCommandCommand = mInstanceCommandFactory.CreateCommandInstance(AddressOf DropCommandExecuteAsync, AddressOf DropCommandCanExecute)
            End If
            Return m_DropCommandCommand
        End Get
    End Property
    Private m_DropCommandCommand As Object
    ''' <summary>
    ''' Param is cast to DropDetail, so any other non-Nothing type throws InvalidCastException
    ''' before the owner is consulted.
    ''' </summary>
    Private Function DropCommandCanExecute(Param As Object) As Boolean
        If IsAudition Then
            Return AuditionViewModel.DropCanExecute(CType(Param, DropDetail))
        Else
            Return ExamSessionViewModel.DropCanExecute(CType(Param, DropDetail))
        End If

    End Function
    Private Async Function DropCommandExecuteAsync(Param As Object) As Task
        If IsAudition Then
            Await AuditionViewModel.DropExecuteAsync(CType(Param, DropDetail))
        Else
            Await ExamSessionViewModel.DropExecuteAsync(CType(Param, DropDetail))
        End If
    End Function


    ''' <summary>
    ''' The drop command's work, as the drag-and-drop interface calls it.
    ''' </summary>
    Private Function IDragAndDropCollectionViewModel_DropExecuteAsync(DropDetail As DropDetail) As Task Implements IDragAndDropCollectionViewModel.DropExecuteAsync
        ' Routes the interface call through the same dispatcher as the bound command, so both
        ' follow the IsAudition branch.
        Return DropCommandExecuteAsync(DropDetail)
    End Function

    ''' <summary>
    ''' A column holds no record of its own to load (its audition or exam session holds the applicants).
    ''' </summary>
    Private Function IDragAndDropCollectionViewModel_EnsureItemLoadedAsync() As Task(Of ServerReplyContext) Implements IDragAndDropCollectionViewModel.EnsureItemLoadedAsync
        ' Returns an already completed task holding a new ServerReplyContext, so awaiting it does
        ' nothing.
        Return Task.FromResult(New ServerReplyContext)
    End Function
End Class
