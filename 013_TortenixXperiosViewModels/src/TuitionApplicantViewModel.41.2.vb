' Exposes related-record lookups for a tuition applicant: the applicant it progressed from, kept
' in step with the ProgressedFrom ID, and the linked teacher's Archive flag. Reading the lookup
' starts a background load when the cache is missing or stale, and writing it pushes the ID back
' and flags a change.
Option Explicit On
Option Strict On
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class TuitionApplicantViewModel


#Region "ProgressedFrom TuitionApplicant"

#Region "LK"



    Public Function EnsureProgressedFrom_TuitionApplicantLKLoadedAsync() As Task
        Return EnsureLookupViewModelIsLoadedAsync(NameOf(ProgressedFrom_TuitionApplicantLK))
    End Function

    Public Property ProgressedFrom_TuitionApplicantLK As LKTuitionApplicantViewModel
        Get
            If ProgressedFrom.HasValue Then
                If m_ProgressedFrom_TuitionApplicantLK Is Nothing OrElse m_ProgressedFrom_TuitionApplicantLK.ID <> ProgressedFrom.Value Then
                    ' The getter does not wait for this task, so the current call still returns
                    ' the cached value, which may be Nothing or the previous applicant.
                    Task.Run(Function() EnsureProgressedFrom_TuitionApplicantLKLoadedAsync())
                End If
            Else
                ' Without an ID, the cache is cleared so an earlier applicant is never shown.
                m_ProgressedFrom_TuitionApplicantLK = Nothing
            End If
            Return m_ProgressedFrom_TuitionApplicantLK
        End Get
        Set(value As LKTuitionApplicantViewModel)
            m_ProgressedFrom_TuitionApplicantLK = value
            ' Comparing against an empty ProgressedFrom yields Nothing, which If treats as False,
            ' so the HasValue test is needed. Assigning Nothing clears the cache but leaves the ID
            ' and modified flags unchanged.
            If m_ProgressedFrom_TuitionApplicantLK IsNot Nothing _
            AndAlso (ProgressedFrom <> m_ProgressedFrom_TuitionApplicantLK.ID OrElse Not ProgressedFrom.HasValue) Then
                ProgressedFrom = m_ProgressedFrom_TuitionApplicantLK.ID
                ' An attached item reports its change through the parent collection rather than
                ' itself.
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property ProgressedFrom_DisplayName As String
        Get
            ' This is Nothing until the lookup has loaded.
            Return If(Bootstrapper.IsDesignMode, "(DisplayName)", ProgressedFrom_TuitionApplicantLK?.DisplayName)
        End Get
    End Property


#End Region

#End Region

#Region "TeacherID Teacher"

#Region "JobRole"


#End Region

#Region "Title"


#End Region

#Region "FirstName"


#End Region

#Region "Email"


#End Region

#Region "WorkEmail"


#End Region

#Region "Mobile1"


#End Region

#Region "AddressLine1"


#End Region

#Region "AddressLine2"


#End Region

#Region "Town"


#End Region

#Region "County"


#End Region

#Region "PostCode"


#End Region

#Region "ZendevioContactID"


#End Region

#Region "BlockAllCommunication"


#End Region

#Region "Archive"
    <VSEditor("tblTeacher", "Archive")>
    Public ReadOnly Property TeacherID_Archive As Boolean
        Get
            ' This is False when the teacher lookup is absent.
            Return If(Bootstrapper.IsDesignMode, False, If(TeacherID_TeacherLK?.Archive, False))
        End Get
    End Property


#End Region

#End Region

#Region "ProgressedFrom PupilActivity"

#Region "PupilID"


#End Region

#Region "Booker"


#End Region

#Region "ServiceType"
#End Region

#End Region

End Class
