' Exposes lookup-derived values for a tuition applicant: a subsidy's archive flag, the teacher
' lookup entry matching TeacherID, and that teacher's display name. The teacher entry comes from
' the owning TeacherViewModel when the parent collection belongs to one. Otherwise it is found by
' scanning the parent collection's or this object's TeacherLK list, and it is cached in
' m_TeacherID_TeacherLK.
Imports System.Threading
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class TuitionApplicantViewModel
#Region "Properties"


    <VSEditor("tblSubsidy", "Archive")>
    Public ReadOnly Property Subsidy_Archive() As Boolean
        Get
            ' In design mode a fixed value is returned without reading any lookup.
            If Bootstrapper.IsDesignMode Then
                Return False
            End If

            Return Subsidy_SubsidyLK?.Archive
        End Get
    End Property

    Public Property TeacherID_TeacherLK() As LKTeacherViewModel
        Get
            'Get the linking property
            If TeacherID Is Nothing Then
                Return Nothing
            Else
                ' The exact-type check means a subclass of TeacherViewModel does not take this
                ' branch.
                If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso
                    ParentCollection.ParentUpdateableViewModel.GetType() Is GetType(TeacherViewModel) Then
                    Return DirectCast(ParentCollection.ParentUpdateableViewModel, TeacherViewModel).LKTeacherViewModel

                ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.TeacherLK Is Nothing Then
                    Return Nothing
                ElseIf ParentCollection Is Nothing AndAlso TeacherLK Is Nothing Then
                    Return Nothing
                Else
                    'If not present or not matching then try to get the linking object
                    If m_TeacherID_TeacherLK Is Nothing OrElse m_TeacherID_TeacherLK.ID <> TeacherID Then
                        m_TeacherID_TeacherLK = Nothing

                        If ParentCollection IsNot Nothing Then
                            For Each loopLKViewModel As LKTeacherViewModel In ParentCollection.TeacherLK
                                If loopLKViewModel.ID = TeacherID Then
                                    m_TeacherID_TeacherLK = loopLKViewModel
                                    Exit For
                                End If
                            Next
                        Else
                            For Each loopLKViewModel As LKTeacherViewModel In TeacherLK
                                If loopLKViewModel.ID = TeacherID Then
                                    m_TeacherID_TeacherLK = loopLKViewModel
                                    Exit For
                                End If
                            Next
                        End If

                    End If

                    Return m_TeacherID_TeacherLK
                End If

            End If
        End Get
        Set(ByVal value As LKTeacherViewModel)
            ' Assigning Nothing clears the cache but leaves TeacherID unchanged.
            m_TeacherID_TeacherLK = value
            If m_TeacherID_TeacherLK IsNot Nothing Then
                ' The Is Nothing test is needed because comparing against a null TeacherID yields
                ' Nothing, which is treated as false.
                If TeacherID <> m_TeacherID_TeacherLK.ID OrElse TeacherID Is Nothing Then
                    TeacherID = m_TeacherID_TeacherLK.ID
                    ' When attached, the change is flagged on the collection rather than on this
                    ' item.
                    If Attached Then
                        ParentCollection.Modified = True
                    Else
                        Me.Modified = True
                    End If
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property TeacherID_DisplayName() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"
            End If

            ' This gives Nothing when no teacher entry resolves.
            Return TeacherID_TeacherLK?.DisplayName
        End Get
    End Property







#End Region

#Region " Primary Methods "

#End Region

End Class
