' Resolves an applicant's Subject and Subsidy keys to lookup view models and exposes their display
' names and archive flags, plus the service type's archive flag. Each lookup getter first takes
' the owning view model's lookup when the parent collection belongs to that exact type. Otherwise
' it searches the parent collection's lookup list, or the item's own list when detached, and
' caches the match in a backing field. The name and flag properties read through these getters.
' Setters write the chosen lookup's ID back to the key and mark the collection or item as
' modified.
Option Strict On
Option Explicit On

Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.Models
Imports Tortenix.Xperios.Models
Imports Tortenix.Core
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class TuitionApplicantViewModel














    ''' <summary>
    ''' Gives false in design mode and when ServiceType_ServiceTypeLK yields Nothing, so an
    ''' unresolved service type reads as not archived.
    ''' </summary>
    <VSEditor("tblServiceType", "Archive")>
    Public ReadOnly Property ServiceType_Archive() As System.Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return False
            Dim l As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
            If l Is Nothing Then Return False

            Return l.Archive
        End Get
    End Property



    Public Property Subject_SubjectLK() As LKSubjectViewModel
        Get
            If Subject Is Nothing = False Then
                ' Uses GetType Is, an exact type match, so only a SubjectViewModel owner takes
                ' this shortcut, and its lookup is returned without comparing its ID to Subject.
                If Not Me.ParentCollection Is Nothing AndAlso Not Me.ParentCollection.ParentUpdateableViewModel Is Nothing AndAlso Me.ParentCollection.ParentUpdateableViewModel.GetType Is GetType(SubjectViewModel) Then
                    Return DirectCast(Me.ParentCollection.ParentUpdateableViewModel, SubjectViewModel).LKSubjectViewModel
                End If
                ' An attached item uses only the collection's SubjectLK list, even when its own
                ' list is set; a missing list means no lookup.
                If Not Me.ParentCollection Is Nothing AndAlso Me.ParentCollection.SubjectLK Is Nothing Then
                    Return Nothing
                End If
                If Me.ParentCollection Is Nothing AndAlso SubjectLK Is Nothing Then
                    Return Nothing
                End If
                ' The cached lookup is reused only while its ID equals Subject. After the key
                ' changes, the list is scanned and the first matching ID wins, so with duplicate
                ' IDs the earliest entry is returned.
                If m_Subject_SubjectLK Is Nothing OrElse m_Subject_SubjectLK.ID <> Subject Then
                    If Not Me.ParentCollection Is Nothing Then
                        For Each l As LKSubjectViewModel In Me.ParentCollection.SubjectLK
                            If l.ID = Subject Then
                                m_Subject_SubjectLK = l
                                Exit For
                            End If
                        Next
                    Else
                        For Each l As LKSubjectViewModel In SubjectLK
                            If l.ID = Subject Then
                                m_Subject_SubjectLK = l
                                Exit For
                            End If
                        Next
                    End If
                End If
                Return m_Subject_SubjectLK
            Else
                Return Nothing
            End If
        End Get
        Set(value As LKSubjectViewModel)
            m_Subject_SubjectLK = value
            If Not m_Subject_SubjectLK Is Nothing Then
                ' Comparing against a null Subject gives Nothing, not True, so the next line
                ' treats a null key as different. For example, Subject Nothing and lookup ID 7
                ' sets Subject to 7, while Subject already 7 changes nothing.
                Dim isdifferent As Boolean? = Subject <> m_Subject_SubjectLK.ID
                isdifferent = If(Subject Is Nothing, True, isdifferent)
                If isdifferent = True Then
                    Subject = m_Subject_SubjectLK.ID
                    ' An attached item flags its parent collection as modified rather than itself.
                    ' A detached item flags itself.
                    If Me.Attached = True Then
                        Me.ParentCollection.Modified = True
                    Else
                        Me.Modified = True
                    End If
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Subject_DisplayName() As System.String
        Get
            ' Design surfaces show the "(DisplayName)" placeholder. At run time an unresolved
            ' subject gives Nothing, not an empty string.
            If Bootstrapper.IsDesignMode = True Then Return "(DisplayName)"
            Dim l As LKSubjectViewModel = Subject_SubjectLK
            If l Is Nothing Then Return Nothing

            Return l.DisplayName
        End Get
    End Property







    <VSEditor("tblSubject", "Archive")>
    Public ReadOnly Property Subject_Archive() As System.Boolean
        Get
            ' Reads through the Subject_SubjectLK getter, so the owner shortcut and cache rules
            ' also decide this flag.
            If Bootstrapper.IsDesignMode = True Then Return False
            Dim l As LKSubjectViewModel = Subject_SubjectLK
            If l Is Nothing Then Return False

            Return l.Archive
        End Get
    End Property



    Public Property Subsidy_SubsidyLK() As LKSubsidyViewModel
        Get
            If Subsidy Is Nothing = False Then
                ' The same exact-type shortcut applies here, for a SubsidyViewModel owner.
                If Not Me.ParentCollection Is Nothing AndAlso Not Me.ParentCollection.ParentUpdateableViewModel Is Nothing AndAlso Me.ParentCollection.ParentUpdateableViewModel.GetType Is GetType(SubsidyViewModel) Then
                    Return DirectCast(Me.ParentCollection.ParentUpdateableViewModel, SubsidyViewModel).LKSubsidyViewModel
                End If
                If Not Me.ParentCollection Is Nothing AndAlso Me.ParentCollection.SubsidyLK Is Nothing Then
                    Return Nothing
                End If
                If Me.ParentCollection Is Nothing AndAlso SubsidyLK Is Nothing Then
                    Return Nothing
                End If
                ' Follows the same rule as Subject: the cache is kept while its ID matches, and
                ' otherwise the first matching entry in the collection's or the item's SubsidyLK
                ' list is taken.
                If m_Subsidy_SubsidyLK Is Nothing OrElse m_Subsidy_SubsidyLK.ID <> Subsidy Then
                    If Not Me.ParentCollection Is Nothing Then
                        For Each l As LKSubsidyViewModel In Me.ParentCollection.SubsidyLK
                            If l.ID = Subsidy Then
                                m_Subsidy_SubsidyLK = l
                                Exit For
                            End If
                        Next
                    Else
                        For Each l As LKSubsidyViewModel In SubsidyLK
                            If l.ID = Subsidy Then
                                m_Subsidy_SubsidyLK = l
                                Exit For
                            End If
                        Next
                    End If
                End If
                Return m_Subsidy_SubsidyLK
            Else
                Return Nothing
            End If
        End Get
        Set(value As LKSubsidyViewModel)
            m_Subsidy_SubsidyLK = value
            If Not m_Subsidy_SubsidyLK Is Nothing Then
                ' A null Subsidy gives Nothing here and is then forced to True, so assigning any
                ' lookup to an empty subsidy always writes the key and marks the change.
                Dim isdifferent As Boolean? = Subsidy <> m_Subsidy_SubsidyLK.ID
                isdifferent = If(Subsidy Is Nothing, True, isdifferent)
                If isdifferent = True Then
                    Subsidy = m_Subsidy_SubsidyLK.ID
                    If Me.Attached = True Then
                        Me.ParentCollection.Modified = True
                    Else
                        Me.Modified = True
                    End If
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Subsidy_DisplayName() As System.String
        Get
            ' Returns Nothing when no subsidy lookup resolves, including when Subsidy itself is
            ' null.
            If Bootstrapper.IsDesignMode = True Then Return "(DisplayName)"
            Dim l As LKSubsidyViewModel = Subsidy_SubsidyLK
            If l Is Nothing Then Return Nothing

            Return l.DisplayName
        End Get
    End Property















End Class
