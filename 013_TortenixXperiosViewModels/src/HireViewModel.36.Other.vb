Imports System.ComponentModel
Imports HtmlAgilityPack
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports VelneNor.SDK

' Lines of another version moved out of HireViewModel.36.vb (out of the build, see the vbproj)
Partial Public Class HireViewModel

    Public Property TeacherSummary_IsExpanded As Boolean
        Get
            Return Me.m_TeacherSummary_IsExpanded
        End Get
        Set(value As Boolean)
            If Me.ChangePropertyValue(Me.m_TeacherSummary_IsExpanded, value, "") Then
                If value Then
                    RaisePropertyChanged(NameOf(TeacherSummary_IsExpanded))

                    Task.Run(
                    Async Function() As Task

                        'Continue if Managed or above
                        Dim Permitted As Boolean = XperiosViewModel.ClientReference.User_IsAccessPermitted(User98AccessEnum.Managed)
                        If Permitted = False Then Exit Function

                    End Function)
                End If
            End If
        End Set
    End Property
    Private m_TeacherSummary_IsExpanded As Boolean

    Public Property SchoolSummary_IsExpanded As Boolean
        Get
            Return Me.m_SchoolSummary_IsExpanded
        End Get
        Set(value As Boolean)
            If Me.ChangePropertyValue(Me.m_SchoolSummary_IsExpanded, value, "") Then
                If value Then
                    RaisePropertyChanged(NameOf(SchoolSummary_IsExpanded))

                    Task.Run(
                    Async Function() As Task

                        'Continue if Managed or above
                        Dim Permitted As Boolean = XperiosViewModel.ClientReference.User_IsAccessPermitted(User98AccessEnum.Managed)
                        If Permitted = False Then Exit Function

                    End Function)
                End If
            End If
        End Set
    End Property
    Private m_SchoolSummary_IsExpanded As Boolean

    Public Property CentreSummary_IsExpanded As Boolean
        Get
            Return Me.m_CentreSummary_IsExpanded
        End Get
        Set(value As Boolean)
            If Me.ChangePropertyValue(Me.m_CentreSummary_IsExpanded, value, "") Then
                If value Then
                    RaisePropertyChanged(NameOf(CentreSummary_IsExpanded))

                    Task.Run(
                    Async Function() As Task

                        'Continue if Managed or above
                        Dim Permitted As Boolean = XperiosViewModel.ClientReference.User_IsAccessPermitted(User98AccessEnum.Managed)
                        If Permitted = False Then Exit Function

                    End Function)
                End If
            End If
        End Set
    End Property
    Private m_CentreSummary_IsExpanded As Boolean

    Private Async Function LoadLookupSchoolAsync() As Task(Of ServerReplyContext)
        Return Await TeacherViewModel.LoadLookupSchoolAsync()
    End Function

    Private Async Function LoadLookupCentreAsync() As Task(Of ServerReplyContext)
        Return Await HireStudyCentreViewModel.LoadLookupCentreAsync()
    End Function

    Public Async Function LoadHireRemissionEvidenceAsync() As Task(Of ServerReplyContext)

        ' A new collection replaces any earlier one on each call. Evidence rows are matched from
        ' this RemissionApplicationID to the evidence "ID".
        RemissionEvidenceViewModelCollection = New RemissionEvidenceViewModelCollection(Me,
                                                                                      "uftPupilRemissionApplication",
                                                                                      NameOf(BaseModelDataSet.tblRemissionEvidence),
                                                                                      NameOf(RemissionApplicationID),
                                                                                      "ID")

        Dim operation = Await RemissionEvidenceViewModelCollection.LoadAsync(ApplyViewForUser:=True)

        Return operation
    End Function

End Class
