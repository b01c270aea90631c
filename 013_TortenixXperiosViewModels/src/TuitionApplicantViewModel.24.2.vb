' Resolves the applicant's numeric Gender key to a gender lookup row, caches the match and exposes
' that row's display name and archive flag. The getter searches the parent collection's GenderLK
' list when ParentCollection is set, and otherwise the instance's own GenderLK list. The setter
' writes the chosen row's ID back into Gender and marks either the collection or the instance as
' modified.
Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class TuitionApplicantViewModel








































    Private m_Gender_GenderLK As LKGenderViewModel
    Public Property Gender_GenderLK As LKGenderViewModel
        Get
            If Gender Is Nothing = False Then
                If ParentCollection IsNot Nothing Then
                    If ParentCollection.ParentUpdateableViewModel IsNot Nothing Then
                        ' When the owning collection belongs to a GenderViewModel, that parent's
                        ' LKGenderViewModel is returned directly, without comparing its ID to
                        ' Gender.
                        If ParentCollection.ParentUpdateableViewModel.GetType Is GetType(GenderViewModel) Then
                            Return CType(ParentCollection.ParentUpdateableViewModel, GenderViewModel).LKGenderViewModel
                        End If
                    End If
                End If
                If ParentCollection IsNot Nothing Then
                    If ParentCollection.GenderLK Is Nothing Then
                        Return Nothing
                    End If
                End If
                If ParentCollection Is Nothing Then
                    If GenderLK Is Nothing Then
                        Return Nothing
                    End If
                End If
                ' The cached row is reused only while its ID still equals Gender, so a change of
                ' Gender from 1 to 2 forces a new search; if nothing matches, the result is
                ' Nothing and the next read searches again.
                If m_Gender_GenderLK Is Nothing OrElse m_Gender_GenderLK.ID <> Gender Then
                    m_Gender_GenderLK = Nothing
                    If ParentCollection IsNot Nothing Then
                        For Each itm In ParentCollection.GenderLK
                            If itm.ID = Gender Then
                                m_Gender_GenderLK = itm
                                Exit For
                            End If
                        Next
                    Else
                        For Each itm In GenderLK
                            If itm.ID = Gender Then
                                m_Gender_GenderLK = itm
                                Exit For
                            End If
                        Next
                    End If
                End If
                Return m_Gender_GenderLK
            Else
                Return Nothing
            End If
        End Get
        Set(value As LKGenderViewModel)

            m_Gender_GenderLK = value
            ' Assigning Nothing only clears the cache and leaves Gender unchanged; re-selecting
            ' the row already matching Gender sets no modified flag.
            If m_Gender_GenderLK IsNot Nothing Then
                If Gender <> m_Gender_GenderLK.ID Or Gender Is Nothing Then
                    Gender = m_Gender_GenderLK.ID
                    ' An attached instance reports the change through its collection, while a
                    ' detached one flags itself.
                    If Me.Attached Then
                        ParentCollection.Modified = True
                    Else
                        Me.Modified = True
                    End If
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Gender_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"
            Else
                Return Gender_GenderLK?.DisplayName
            End If
        End Get
    End Property
















    <VSEditor("tblGender", "Archive")>
    Public ReadOnly Property Gender_Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' With no resolved row, the null-propagated Nothing converts to False for the
                ' Boolean result.
                Return Gender_GenderLK?.Archive
            End If
        End Get
    End Property




End Class
