' Resolves the lookup view models behind a group member's Subject and Subsidy IDs and exposes each
' lookup's display name and archive flag. Each lookup getter first uses the lookup held by the
' owning view model when the parent collection belongs to a matching Subject or Subsidy view
' model. Otherwise it searches the parent collection's lookup list, or the member's own list when
' detached, and caches the match in a backing field. Setters write the chosen ID back and flag the
' change on the collection when attached, or on the member otherwise. The display and archive
' properties read through these getters and return fixed placeholders in design mode.
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.ClientServices
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels


Partial Public Class GroupMemberViewModel

#Region "Visibility"




#End Region
#Region "Properties"


#Region "Fields Enumeration"


#Region "LKViewModels Enumeration"

















    <VSEditor("tblRemission", "Archive")>
    Public ReadOnly Property Remission_Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim LK = Remission_RemissionLK
            ' Returning Nothing from a Boolean property yields False, so a missing lookup reads as
            ' not archived.
            If LK Is Nothing Then Return Nothing
            Return LK.Archive
        End Get
    End Property




#End Region

#Region "LKViewModels Enumeration"


    ''' <summary>
    ''' Cache of the last resolved subject lookup; the getter treats it as valid only while its ID
    ''' equals Subject.
    ''' </summary>
    Private m_Subject_SubjectLK As LKSubjectViewModel

    Public Property Subject_SubjectLK As LKSubjectViewModel
        Get
            ' Resolution order matters: a parent SubjectViewModel wins over any list search, and a
            ' missing list short-circuits to Nothing before the cache is consulted.
            If Subject Is Nothing Then
                Return Nothing
            ElseIf ParentCollection Is Nothing = False AndAlso
                ParentCollection.ParentUpdateableViewModel Is Nothing = False AndAlso
                 ParentCollection.ParentUpdateableViewModel.GetType() Is GetType(SubjectViewModel) Then
                Dim parent As SubjectViewModel
                ' The type test above is an exact match, so a subclass of SubjectViewModel falls
                ' through to the list search instead.
                parent = DirectCast(DirectCast(ParentCollection.ParentUpdateableViewModel, Object), SubjectViewModel)
                Return parent.LKSubjectViewModel
            ElseIf ParentCollection Is Nothing = False AndAlso ParentCollection.SubjectLK Is Nothing Then
                Return Nothing
            ElseIf ParentCollection Is Nothing AndAlso SubjectLK Is Nothing Then
                Return Nothing
            Else
                ' Example: Subject is 7 and the cache holds ID 5, so the cache is cleared and the
                ' list is scanned for ID 7; if no item matches, Nothing is returned and the scan
                ' repeats on the next read.
                If m_Subject_SubjectLK Is Nothing OrElse m_Subject_SubjectLK.ID <> Subject Then
                    m_Subject_SubjectLK = Nothing
                    If ParentCollection Is Nothing = False Then
                        For Each item In ParentCollection.SubjectLK
                            If item.ID = Subject Then
                                m_Subject_SubjectLK = item
                                Exit For
                            End If
                        Next
                    Else
                        For Each item In SubjectLK
                            If item.ID = Subject Then
                                m_Subject_SubjectLK = item
                                Exit For
                            End If
                        Next
                    End If
                End If
                Return m_Subject_SubjectLK
            End If
        End Get
        Set(ByVal value As LKSubjectViewModel)
            ' Assigning Nothing only clears the cache and leaves Subject unchanged, so the next
            ' read resolves the lookup again from Subject.
            m_Subject_SubjectLK = value
            If m_Subject_SubjectLK Is Nothing = False Then
                ' Modification is flagged only when the ID actually changes, so re-selecting the
                ' current lookup does not mark anything dirty.
                If Subject Is Nothing OrElse Subject <> m_Subject_SubjectLK.ID Then
                    Subject = m_Subject_SubjectLK.ID
                    ' An attached member reports changes through its ParentCollection rather than
                    ' its own Modified flag.
                    If Attached Then
                        ParentCollection.Modified = True
                    Else
                        Modified = True
                    End If
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Subject_DisplayName As String
        Get
            ' Design mode gets a fixed placeholder so the designer never triggers lookup
            ' resolution.
            If Bootstrapper.IsDesignMode Then Return "(DisplayName)"
            Dim LK = Subject_SubjectLK
            If LK Is Nothing Then Return Nothing
            Return LK.DisplayName
        End Get
    End Property










    <VSEditor("tblSubject", "Archive")>
    Public ReadOnly Property Subject_Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim LK = Subject_SubjectLK
            ' As with the remission flag, a missing subject lookup makes this property read False.
            If LK Is Nothing Then Return Nothing
            Return LK.Archive
        End Get
    End Property




#End Region

#Region "LKViewModels Enumeration"


    ''' <summary>
    ''' Cache of the last resolved subsidy lookup, kept valid only while its ID equals Subsidy.
    ''' </summary>
    Private m_Subsidy_SubsidyLK As LKSubsidyViewModel

    ''' <summary>
    ''' Mirrors Subject_SubjectLK for the Subsidy ID, so both properties need the same change when
    ''' the resolution rules change.
    ''' </summary>
    Public Property Subsidy_SubsidyLK As LKSubsidyViewModel
        Get
            If Subsidy Is Nothing Then
                Return Nothing
            ElseIf ParentCollection Is Nothing = False AndAlso
                ParentCollection.ParentUpdateableViewModel Is Nothing = False AndAlso
                 ParentCollection.ParentUpdateableViewModel.GetType() Is GetType(SubsidyViewModel) Then
                Dim parent As SubsidyViewModel
                parent = DirectCast(DirectCast(ParentCollection.ParentUpdateableViewModel, Object), SubsidyViewModel)
                ' Used only when the parent is exactly a SubsidyViewModel; this lookup is not
                ' stored in the cache field.
                Return parent.LKSubsidyViewModel
            ElseIf ParentCollection Is Nothing = False AndAlso ParentCollection.SubsidyLK Is Nothing Then
                Return Nothing
            ElseIf ParentCollection Is Nothing AndAlso SubsidyLK Is Nothing Then
                Return Nothing
            Else
                ' A cache whose ID no longer matches Subsidy is discarded and rebuilt by a
                ' first-match linear scan.
                If m_Subsidy_SubsidyLK Is Nothing OrElse m_Subsidy_SubsidyLK.ID <> Subsidy Then
                    m_Subsidy_SubsidyLK = Nothing
                    If ParentCollection Is Nothing = False Then
                        For Each item In ParentCollection.SubsidyLK
                            If item.ID = Subsidy Then
                                m_Subsidy_SubsidyLK = item
                                Exit For
                            End If
                        Next
                    Else
                        For Each item In SubsidyLK
                            If item.ID = Subsidy Then
                                m_Subsidy_SubsidyLK = item
                                Exit For
                            End If
                        Next
                    End If
                End If
                Return m_Subsidy_SubsidyLK
            End If
        End Get
        Set(ByVal value As LKSubsidyViewModel)
            ' Setting a non-null lookup copies its ID into Subsidy and marks the change on the
            ' collection or member, as the subject setter does.
            m_Subsidy_SubsidyLK = value
            If m_Subsidy_SubsidyLK Is Nothing = False Then
                If Subsidy Is Nothing OrElse Subsidy <> m_Subsidy_SubsidyLK.ID Then
                    Subsidy = m_Subsidy_SubsidyLK.ID
                    If Attached Then
                        ParentCollection.Modified = True
                    Else
                        Modified = True
                    End If
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns Nothing when no subsidy is set or when no lookup item matches the ID.
    ''' </summary>
    Public ReadOnly Property Subsidy_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DisplayName)"
            Dim LK = Subsidy_SubsidyLK
            If LK Is Nothing Then Return Nothing
            Return LK.DisplayName
        End Get
    End Property
















#End Region


#End Region

#End Region

End Class
