' Adds to the teacher view model its tab index enumerations, lazy loading of three lookup lists,
' and the setters that react to tab changes. LoadListLookupsAsync fetches a lookup through its
' proxy only while the cached list is still Nothing, wraps each model in a view model and raises a
' change notification once the list is complete. Selecting the qualifications profile tab or the
' dashboard contract tab starts a background load through Task.Run, so the setter returns before
' the data arrives. The dashboard contract load and RebuildDashboard both take the academic year
' from the activity plan collection.
Option Explicit On
Option Infer Off
Option Strict On

Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class TeacherViewModel

#Region "Properties"

#Region "Collection Properties"


#End Region 'Collection Properties

#Region "Tab Control Properties"

    ''' <summary>
    ''' Values run from 0 in declaration order, so tabDetail is 1 and tabPayClaim is 7.
    ''' </summary>
    Public Enum TabIndexEnum As Integer
        tabDashboard = 0
        tabDetail
        tabSchedule
        tabDiary
        tabContract
        tabProfile
        tabNonWorkingTime
        tabPayClaim
    End Enum

    ''' <summary>
    ''' tabContract (1) is the value on which the TabDashboardIndex setter starts the contract load.
    ''' </summary>
    Public Enum TabDashboardIndexEnum As Integer
        tabHighlights = 0
        tabContract
    End Enum

    ''' <summary>
    ''' The TabProfileIndex setter compares the new index against these values, and
    ''' tabQualifications (2) starts the qualifications load.
    ''' </summary>
    Public Enum TabProfileIndexEnum As Integer
        tabBio = 0
        tabSkills
        tabQualifications
    End Enum

    ''' <summary>
    ''' Implicit values count up from 0: tabStatistics is 0, tabWeeklyFTE 1 and tabAnnualFTE 2.
    ''' </summary>
    Public Enum TabContractIndexEnum As Integer
        tabStatistics = 0
        tabWeeklyFTE
        tabAnnualFTE
    End Enum

#End Region 'Tab Control Properties

#Region "ListLookups"

    ''' <summary>
    ''' Selects which list LoadListLookupsAsync fills; with no explicit values, PayScale is 0,
    ''' AcademicYear 1 and AcademicYearTerm 2.
    ''' </summary>
    Public Enum VMTeacherListLookupEnum As Integer
        PayScale
        AcademicYear
        AcademicYearTerm
    End Enum

#End Region 'ListLookups

#End Region 'Properties

#Region "ListLookups"

#Region "Methods"

    ''' <summary>
    ''' Each case acts as a load-once cache, calling the proxy only while the matching list is
    ''' Nothing. On a failed reply the error is shown and the list stays Nothing, so a later call
    ''' with the same value tries again. On success the whole list is filled before the notification
    ''' is raised, so bound controls receive the complete set.
    ''' </summary>
    Public Async Function LoadListLookupsAsync(ListLookup As VMTeacherListLookupEnum) As Task
        Select Case ListLookup
            Case VMTeacherListLookupEnum.AcademicYear
                If Me.AcademicYearLK Is Nothing Then
                    Dim yearProxy As AcademicYearProxy = New AcademicYearProxy(UseMaster, False)
                    Dim academicYearContext As ServerLKModelListReplyContext(Of LKAcademicYearModel) = Await yearProxy.AcademicYearLookupAsync("")
                    If Not academicYearContext.Success Then
                        DisplayErrorMessage("Error Loading AcademicYear Lookup", academicYearContext.ErrorContext.ToString, True)
                    Else
                        Me.AcademicYearLK = New List(Of LKAcademicYearViewModel)
                        For Each academicYearModel As LKAcademicYearModel In academicYearContext.ModelList
                            Me.AcademicYearLK.Add(New LKAcademicYearViewModel With {.LKAcademicYearModel = academicYearModel})
                        Next
                        RaisePropertyChanged(NameOf(Me.AcademicYearLK))
                    End If
                End If
            Case VMTeacherListLookupEnum.AcademicYearTerm
                If Me.AcademicYearTermLK Is Nothing Then
                    Dim termProxy As AcademicYearTermProxy = New AcademicYearTermProxy(UseMaster, False)
                    Dim academicYearTermContext As ServerLKModelListReplyContext(Of LKAcademicYearTermModel) = Await termProxy.AcademicYearTermLookupAsync("")
                    If Not academicYearTermContext.Success Then
                        DisplayErrorMessage("Error Loading AcademicYearTerm Lookup", academicYearTermContext.ErrorContext.ToString, True)
                    Else
                        Me.AcademicYearTermLK = New List(Of LKAcademicYearTermViewModel)
                        For Each academicYearTermModel As LKAcademicYearTermModel In academicYearTermContext.ModelList
                            Me.AcademicYearTermLK.Add(New LKAcademicYearTermViewModel With {.LKAcademicYearTermModel = academicYearTermModel})
                        Next
                        RaisePropertyChanged(NameOf(Me.AcademicYearTermLK))
                    End If
                End If
            Case VMTeacherListLookupEnum.PayScale
                If Me.PayScaleLK Is Nothing Then
                    Dim scaleProxy As PayScaleProxy = New PayScaleProxy(UseMaster, False)
                    Dim payScaleContext As ServerLKModelListReplyContext(Of LKPayScaleModel) = Await scaleProxy.PayScaleLookupAsync("")
                    If Not payScaleContext.Success Then
                        DisplayErrorMessage("Error Loading PayScale Lookup", payScaleContext.ErrorContext.ToString, True)
                    Else
                        Me.PayScaleLK = New List(Of LKPayScaleViewModel)
                        For Each payScaleModel As LKPayScaleModel In payScaleContext.ModelList
                            Me.PayScaleLK.Add(New LKPayScaleViewModel With {.LKPayScaleModel = payScaleModel})
                        Next
                        RaisePropertyChanged(NameOf(Me.PayScaleLK))
                    End If
                End If
        End Select
    End Function

#End Region 'Methods

#End Region

#Region "Tab Control"

#Region "Methods"

    Public Property TabProfileIndex As Integer
        Get
            Return m_TabProfileIndex
        End Get
        Set
            ' The notification, the optional qualifications load and the toolbar refresh all run
            ' only when ChangePropertyValue returns True.
            If ChangePropertyValue(m_TabProfileIndex, Value, "") Then
                RaisePropertyChanged(NameOf(Me.TabProfileIndex))
                Select Case Value
                    Case TabProfileIndexEnum.tabQualifications
                        ' The qualifications load is started without being awaited, so the setter
                        ' and the toolbar refresh below finish before it completes.
                        Task.Run(
                            Async Function() As Task
                                Await LoadTeacherQualificationsAsync()
                            End Function
                        )
                End Select
                ToolbarCoordinator.RefreshToolbarOnce()
            End If
        End Set
    End Property

    Public Property TabDashboardIndex As Integer
        Get
            Return m_TabDashboardIndex
        End Get
        Set
            If ChangePropertyValue(m_TabDashboardIndex, Value, "") Then
                RaisePropertyChanged(NameOf(Me.TabDashboardIndex))
                ' Reads the property that was just set, so this branch runs only when the
                ' dashboard's contract tab (1) is selected.
                If TabDashboardIndex = TabDashboardIndexEnum.tabContract Then
                    ' Shows a loading state on the contract collection while the background load runs.
                    Dim updateWhileScoped As New UnitOfScreenUpdate(Me.TeacherContractViewModelCollection, "Loading...", 1, 2)
                        ' The screen update object is created on the setter's thread but disposed
                        ' by the Using inside the task, so the loading state lasts until the
                        ' contract work ends, including when that work throws.
                        Task.Run(
                            Async Function() As Task
                                Using updateWhileScoped
                                ' When no record is current but the filtered list has items, the
                                ' first record is made current. When the filtered list is empty,
                                ' no record is selected and the contract load below is skipped.
                                If Me.TeacherContractViewModelCollection.CurrentListViewModel Is Nothing AndAlso Me.TeacherContractViewModelCollection.VmFilteredList.Any Then
                                    Await Me.TeacherContractViewModelCollection.SetCurrentListItemAsync(DataEnums.SetCurrentRecordEnum.SetFirstRecord, True)
                                End If

                                If Me.TeacherContractViewModelCollection.CurrentListViewModel IsNot Nothing Then
                                    ' This is the same call RebuildDashboard makes, passing the
                                    ' academic year held by the activity plan collection.
                                    Await Me.TeacherContractViewModelCollection.CurrentListViewModel.LoadTeachingContract(Me.ActivityPlanViewModelCollection.LKAcademicYearViewModel)
                                End If
                                End Using
                            End Function
                        )
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Reloads the selected contract on the dashboard for the academic year now chosen in the
    ''' activity plan collection.
    ''' </summary>
    Private Async Function RebuildDashboard() As Task
        ' Unlike the dashboard setter, this awaits the load directly and neither selects a first
        ' record nor shows a loading state.
        Await Me.TeacherContractViewModelCollection.CurrentListViewModel.LoadTeachingContract(Me.ActivityPlanViewModelCollection.LKAcademicYearViewModel)
    End Function

#End Region 'Methods

#End Region 'Tab Control

End Class 'TeacherViewModel
