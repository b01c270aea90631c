' Adds lookup-backed properties to the applicant view model that turn its stored ExamSession ID
' into the matching exam session lookup item, and that read the display name and the centre's
' archive flag through lookups. The session item comes from the parent ExamSessionViewModel when
' there is one, and otherwise from a lookup list searched by ID, with the result cached in a
' field. Assigning an item writes its ID back and marks either the parent collection or the item
' as modified. The read-only properties return fixed values in design mode and a default when no
' lookup item resolves.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class ExamSessionApplicantViewModel

#Region "Properties - ExamSessionApplicantViewModel - Same Table - ""tblExamSessionApplicant"" -"

#Region "Properties - Same Table - (ExamCentre_)"

#Region "Property - (ExamCentre_ExamBoard)"
#End Region

#Region "Property - (ExamCentre_Archive)"
            ''' <summary>
            ''' Reads the flag through ExamCentre_ExamBoardCentreLK and gives False both at design
            ''' time and when that lookup is Nothing.
            ''' </summary>
            <VSEditor("tblExamBoardCentre", "Archive")>
            Public ReadOnly Property ExamCentre_Archive As Boolean
                Get
                    If Bootstrapper.IsDesignMode Then
                        Return False
                    Else
                        Dim item As LKExamBoardCentreViewModel = ExamCentre_ExamBoardCentreLK
                        If item Is Nothing Then
                            Return False
                        Else
                            Return item.Archive
                        End If
                    End If
                End Get
            End Property
#End Region

#End Region

#Region "Properties - Same Table - (ExamSession_)"

#Region "Property - (ExamSession_ExamSessionLK)"
            ''' <summary>
            ''' The getter resolves the item in priority order: the parent view model's own lookup
            ''' item, then a search of the collection's or the item's ExamSessionLK list.
            ''' </summary>
            Public Property ExamSession_ExamSessionLK As LKExamSessionViewModel
                Get
                    ' GetType Is matches the exact runtime type only, so a subclass of
                    ' ExamSessionViewModel falls through to the list search.
                    If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel.GetType Is GetType(ExamSessionViewModel) Then
                        Return CType(ParentCollection.ParentUpdateableViewModel, ExamSessionViewModel).LKExamSessionViewModel
                    ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.ExamSessionLK Is Nothing Then
                        ' With no lookup list there is nothing to search, so Nothing is returned
                        ' rather than looping over a missing list.
                        Return Nothing
                    ElseIf ParentCollection Is Nothing AndAlso ExamSessionLK Is Nothing Then
                        Return Nothing
                    Else
                        ' The cached item is reused only while its ID still equals ExamSession.
                        ' For example, if ExamSession is 5 and the cache holds ID 3, the list is
                        ' searched for ID 5. If no item matches, the field is not replaced.
                        If m_ExamSession_ExamSessionLK Is Nothing OrElse Not m_ExamSession_ExamSessionLK.ID = ExamSession Then
                            If ParentCollection IsNot Nothing Then
                                ' The parent collection's list takes precedence over the item's
                                ' own ExamSessionLK list.
                                For Each item As LKExamSessionViewModel In ParentCollection.ExamSessionLK
                                    If item.ID = ExamSession Then
                                        m_ExamSession_ExamSessionLK = item
                                        Exit For
                                    End If
                                Next
                            Else
                                For Each item As LKExamSessionViewModel In ExamSessionLK
                                    If item.ID = ExamSession Then
                                        m_ExamSession_ExamSessionLK = item
                                        Exit For
                                    End If
                                Next
                            End If

                        End If
                        Return m_ExamSession_ExamSessionLK
                    End If
                End Get
                Set(value As LKExamSessionViewModel)
                    ' Assigning Nothing clears the cache but leaves ExamSession unchanged.
                    m_ExamSession_ExamSessionLK = value
                    If m_ExamSession_ExamSessionLK IsNot Nothing Then
                        ' Assigning an item whose ID already equals ExamSession changes no ID and
                        ' sets no Modified flag.
                        If ExamSession <> m_ExamSession_ExamSessionLK.ID Then
                            ExamSession = m_ExamSession_ExamSessionLK.ID
                            ' An attached item reports the change on its ParentCollection; a
                            ' detached item flags itself.
                            If Attached Then
                                ParentCollection.Modified = True
                            Else
                                Modified = True
                            End If
                        End If
                    End If
                End Set
            End Property
#End Region

#Region "Property - (ExamSession_DisplayName)"
            Public ReadOnly Property ExamSession_DisplayName As String
                Get
                    ' At design time a placeholder text is shown so the field is visible without
                    ' data.
                    If Bootstrapper.IsDesignMode Then
                        Return "(DisplayName)"
                    Else
                        ' Goes through ExamSession_ExamSessionLK, so it follows the same lookup
                        ' order and cache, and yields Nothing when no session resolves.
                        Dim item As LKExamSessionViewModel = ExamSession_ExamSessionLK
                        If item Is Nothing Then
                            Return Nothing
                        Else
                            Return item.DisplayName
                        End If
                    End If
                End Get
            End Property
#End Region

#Region "Property - (ExamSession_ExamSessionDsc)"
#End Region

#Region "Property - (ExamSession_ExamSessionCode)"
#End Region

#Region "Property - (ExamSession_ServiceType)"
#End Region

#Region "Property - (ExamSession_StartDate)"
#End Region

#Region "Property - (ExamSession_EndDate)"
#End Region

#Region "Property - (ExamSession_AcademicYear)"
#End Region

#Region "Property - (ExamSession_FullDsc)"
#End Region

#Region "Property - (ExamSession_Audience)"
#End Region

#Region "Property - (ExamSession_ActivitySection)"
#End Region

#Region "Property - (ExamSession_ActivityLevel)"
#End Region

#Region "Property - (ExamSession_MinimumRequirements)"
#End Region

#Region "Property - (ExamSession_Instructions)"
#End Region

#Region "Property - (ExamSession_LedgerCode)"
#End Region

#Region "Property - (ExamSession_ExamSessionStatus)"
#End Region

#End Region
#End Region

    End Class
