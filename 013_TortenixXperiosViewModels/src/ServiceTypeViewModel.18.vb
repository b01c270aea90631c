' Extends the service type view model with tab-driven loading, report period commands and saving
' of dependent lists after an update. Switching to tab 2 loads message content once, guarded by
' MessageContentLoaded, and commands issued on that tab go first to the message content manager.
' Period commands act directly on ReportPeriodViewModelCollection, while save, add and unhandled
' commands fall through to the base class. After an update, non-working times are saved before
' message content.
Imports System.Drawing
Imports System.Xml.Serialization
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models

Partial Public Class ServiceTypeViewModel

#Region "Loading/Initialising Functions"

    Public Overrides Async Function AfterUpdateProcessUserCodeAsync() As Task(Of ServerReplyContext)
        Dim ret = Await MyBase.AfterUpdateProcessUserCodeAsync()
        ' Non-working times are saved first; a failure here returns at once, so message content is
        ' not saved.
        ret = Await NonWorkingTimeViewModelCollection.UpdateListAsync(ObjectStateActionEnum.AfterUpdateProcessUserCode)
        If Not ret.Success Then Return ret
        If MessageContentManagerViewModel IsNot Nothing Then
            ret = Await MessageContentManagerViewModel.UpdateListAsync()
            If Not ret.Success Then Return ret
            Return ret
        End If
        Return ret

    End Function
#End Region

#Region "Base Members"
    Public Overrides Async Function TabIndexChangedAsync(NewTabIndex As Integer) As Task
        Select Case NewTabIndex
            Case 2 'Message content manager
                ' Message content is loaded lazily on the first visit to this tab, then the
                ' toolbar is refreshed.
                Await GetMessageContentAsync()
                ToolbarCoordinator.RefreshToolbarOnce()
            Case 4 'Weekoff
                ToolbarCoordinator.RefreshToolbarOnce()
            Case 5
                ' Sets the academic year on the non-working time list to the current one before
                ' that tab is shown.
                NonWorkingTimeViewModelCollection.AcademicYearNo = XperiosViewModel.CurrentAcademicYearNo
                ToolbarCoordinator.RefreshToolbarOnce()
            Case Else
                ToolbarCoordinator.RefreshToolbarOnce()
        End Select


    End Function

#End Region

#Region "Processing Functions"
    Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of CommandReplyContext)
        Try
            Dim cmd As String = CStr(Param)
            Select Case cmd
                Case "SaveRecord"
                    ' Sets HTMLSave before the base save runs.
                    HTMLSave = True
                    Return Await MyBase.ProcessCommandAsync(Param)
                Case "AddRecord"
                    Return Await MyBase.ProcessCommandAsync(Param)
                Case "AddPeriod"
                    Dim period = AddReportPeriod()
                    ' Gives the new period a localized default label, falling back to "New
                    ' Period".
                    period.ReportPeriodDsc = XperiosLanguage.GetLanguageString("NewPeriod_Label", "New Period")
                    ' Selecting the last record makes the newly added period current.
                    ReportPeriodViewModelCollection.RefreshCollectionList(SetCurrentRecordEnum.Last)
                    ReportPeriodViewModelCollection.RaisePropertyChanged("EditItem_Visible")
                    Return New CommandReplyContext(True)
                Case "DeletePeriod"
                    ' The record is marked modified so the deletion is kept on the next save.
                    Modified = True
                    ReportPeriodViewModelCollection.DeleteCurrent()
                    ReportPeriodViewModelCollection.RaisePropertyChanged("EditItem_Visible")
                    ToolbarCoordinator.RefreshToolbarOnce()
                    Return New CommandReplyContext(True)
                Case Else
                    ' On the message content tab the manager gets the first chance at the command;
                    ' the base class handles it only if the manager does not report it as
                    ' processed.
                    If SelectedTabIndex = 2 Then 'Message content manager
                        Dim ret = Await MessageContentManagerViewModel.ProcessCommandAsync(Param)
                        If ret.CommandProcessed Then Return ret
                    End If

                    Return Await MyBase.ProcessCommandAsync(Param)
            End Select

        Catch ex As Exception
            ' Any exception becomes a reply carrying the error message rather than escaping to the
            ' caller.
            Return New CommandReplyContext(CStr(False), New ErrorContext("Process Command Service Type", ex.Message, ""), "")
        End Try

    End Function


#End Region

#Region "Loading/Data"
    Private Async Function GetMessageContentAsync() As Task(Of ServerReplyContext)
        Dim ret As New ServerReplyContext
        ' Returns an empty reply when content is already loaded, so repeat tab visits skip the
        ' reload.
        If MessageContentLoaded = True Then Return ret
        MessageContentManagerViewModel.InitialiseList("ServiceType")
        ret = Await MessageContentManagerViewModel.InitialiseDataloadAsync
        ' The template list is given this record's ID and category after loading.
        MessageContentManagerViewModel.LKMessageContentTemplateViewModelCollection.ServiceType = ID
        MessageContentManagerViewModel.LKMessageContentTemplateViewModelCollection.ServiceTypeCategory = ServiceTypeCategory
        MessageContentLoaded = True

        Return ret
    End Function

    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Stores the ID before calling the overload that takes only the dependants mask.
        Me.ID = ID
        Return Await GetItemAsync(IncludeDependantsMask)
    End Function
#End Region


End Class
