' Abstract dialog view model that holds the settings for processing pupil activities: a processing
' mode, a container name, an invoice-line view model, a start date and an assignment warning. Each
' setter writes through ChangePropertyValue and raises PropertyChanged only when that call returns
' True. The warning setter also announces its derived visibility flag. Define links an activity,
' and a tuition applicant's hire, back to this instance, and derived classes supply
' SaveAssignAsync.
Imports Tortenix.Xperios.Core
Imports System.ComponentModel

Public MustInherit Class ProcessPupilActivityViewModel
    Inherits DialogViewModel
    Implements IProcessPupilActivityViewModel

    Protected Sub New()

    End Sub

    Private m_ProcessAs As ProcessAsEnum
    Public Property ProcessAs As ProcessAsEnum Implements IProcessPupilActivityViewModel.ProcessAs
        Get
            Return m_ProcessAs
        End Get
        Set(value As ProcessAsEnum)
            ' Raising the notification only on a reported change keeps bound views from refreshing
            ' when the same value is assigned again.
            If Me.ChangePropertyValue(m_ProcessAs, value, "") Then
                RaisePropertyChanged("ProcessAs")
            End If
        End Set
    End Property


    Private m_ContainerName As String
    Public Property ContainerName As String Implements IProcessPupilActivityViewModel.ContainerName
        Get
            Return m_ContainerName
        End Get
        Set(value As String)
            If Me.ChangePropertyValue(m_ContainerName, value, "") Then
                RaisePropertyChanged("ContainerName")
            End If
        End Set
    End Property

    Public Property DLInvoiceLineViewModel As DLInvoiceLineViewModel Implements IProcessPupilActivityViewModel.DLInvoiceLineViewModel
        Get
            Return m_DLInvoiceLineViewModel
        End Get
        Set(value As DLInvoiceLineViewModel)
            If Me.ChangePropertyValue(m_DLInvoiceLineViewModel, value, "") Then
                RaisePropertyChanged("DLInvoiceLineViewModel")
            End If
        End Set
    End Property
    Private m_DLInvoiceLineViewModel As DLInvoiceLineViewModel

    Private m_StartDate As Date
    Public Property StartDate As Date Implements IProcessPupilActivityViewModel.StartDate
        Get
            Return m_StartDate
        End Get
        Set(value As Date)
            If Me.ChangePropertyValue(m_StartDate, value, "") Then
                RaisePropertyChanged("StartDate")
            End If
        End Set
    End Property


    Private m_AssignmentWarningMessage As String
    Public Property AssignmentWarningMessage As String Implements IProcessPupilActivityViewModel.AssignmentWarningMessage
        Get
            Return m_AssignmentWarningMessage
        End Get
        Set(value As String)
            If Me.ChangePropertyValue(m_AssignmentWarningMessage, value, "") Then
                RaisePropertyChanged("AssignmentWarningMessage")
                ' The visibility flag has no setter and is computed from the message, so its
                ' change must be announced here or bound views would keep the old visibility.
                RaisePropertyChanged("AssignmentWarningMessage_Visible")
            End If
        End Set
    End Property

        Public ReadOnly Property AssignmentWarningMessage_Visible As Boolean Implements IProcessPupilActivityViewModel.AssignmentWarningMessage_Visible
            Get
                ' VB string comparison treats Nothing as equal to "", so both a null and an empty
                ' message hide the warning.
                Return AssignmentWarningMessage <> ""
            End Get
        End Property


    ''' <summary>
    ''' Derived classes decide how the given activity collection is saved or assigned and what
    ''' server reply comes back.
    ''' </summary>
    Public MustOverride Function SaveAssignAsync(PupilActivityViewModelCollection As IPupilActivityViewModelCollection) As Task(Of ServerReplyContext) Implements IProcessPupilActivityViewModel.SaveAssignAsync



    Public Sub Define(PupilActivityViewModel As IPupilActivityViewModel) Implements IProcessPupilActivityViewModel.Define
        ' The back-reference lets the activity reach the dialog that is processing it.
        PupilActivityViewModel.ProcessPupilActivityViewModel = Me

        'Association from Applicant to Hire?
        If PupilActivityViewModel.IsTuitionApplicantType AndAlso DirectCast(PupilActivityViewModel, TuitionApplicantViewModel).HireViewModel IsNot Nothing Then
            DirectCast(PupilActivityViewModel, TuitionApplicantViewModel).HireViewModel.ProcessPupilActivityViewModel = Me
        End If
    End Sub


    ''' <summary>
    ''' The members default to 0 through 3. Create shares AddActivity's value 0, so the two compare
    ''' equal and cannot be told apart once stored.
    ''' </summary>
    Public Enum ProcessAsEnum
        AddActivity
        Recalculate
        Offer
        CreateInvoice
        ' The activity dialogs' spelling of adding a new activity.
        Create = AddActivity
    End Enum

End Class
