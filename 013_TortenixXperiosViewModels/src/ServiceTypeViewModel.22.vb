' Loads the lookup lists that a service type screen binds to, and numbers the tabs that screen can
' show. LoadLookupsAsync fetches seven lookup lists on the first call only, guarded by
' LookupsLoaded. It requests them one after another through their proxies and wraps each model in
' its matching lookup view model. After each list it raises change notifications so that bound
' lists and display names refresh. LoadLookupsCompletedAsync is awaited on every call, including
' calls where nothing is fetched.
Option Explicit On
Option Strict On
Option Infer Off

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ServiceTypeViewModel

#Region "Enumerations"
    ''' <summary>
    ''' Members take default values counting up from zero, so Detail is 0 and TabNonWorkingTime is
    ''' 5; inserting or reordering a member shifts every later value.
    ''' </summary>
    Public Enum TabIndexEnum
        Detail
        FullDescription
        EmailTemplates
        TermsAndConditions
        ReportPeriods
        TabNonWorkingTime
    End Enum
#End Region

    ''' <summary>
    ''' Returns True on every path that completes, even when some or all lookups fail; a failed
    ''' lookup only shows up as an empty list.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        If Me.LookupsLoaded = False Then

            ' The flag is set before the first await, so a second call made while the fetches are
            ' still running skips them instead of starting a duplicate load. It also means a load
            ' that throws part way is not retried by later calls.
            Me.LookupsLoaded = True
            ' ConfigureAwait(False) lets the code after this await run on a thread-pool thread, so
            ' the property assignments and notifications below may not run on the UI thread.
            Dim AreaReply As ServerLKModelListReplyContext(Of LKAreaModel) = Await New AreaProxy(Me.UseMaster, False).AreaLookupAsync("").ConfigureAwait(False)
            Dim CompletedTempAreaLK As New List(Of LKAreaViewModel)
            ' If Success is False, ModelList is never read.
            If AreaReply.Success Then
                For Each tempModel As LKAreaModel In AreaReply.ModelList
                    CompletedTempAreaLK.Add(New LKAreaViewModel() With {.LKAreaModel = tempModel})
                Next
                ' The list is filled locally and then assigned whole, so a bound control never
                ' sees a partly filled list.
                Me.AreaLK = CompletedTempAreaLK
            Else
                ' On failure the property gets an empty list rather than Nothing, so bindings can
                ' still enumerate it.
                Me.AreaLK = New List(Of LKAreaViewModel)
            End If
            'Force Update the GUI
            Me.RaisePropertyChanged("AvailableAreaLK")
            ' The display name is notified along with the list, so bound text refreshes once the
            ' list arrives.
            Me.RaisePropertyChanged("Area_DisplayName")

            ' Each lookup is awaited before the next one starts, so total time is the sum of all
            ' seven requests. An exception here leaves this list and all later lists unassigned.
            Dim DepartmentReply As ServerLKModelListReplyContext(Of LKDepartmentModel) = Await New DepartmentProxy(Me.UseMaster, False).DepartmentLookupAsync("").ConfigureAwait(False)
            Dim CompletedTempDepartmentLK As New List(Of LKDepartmentViewModel)
            If DepartmentReply.Success Then
                For Each tempModel As LKDepartmentModel In DepartmentReply.ModelList
                    CompletedTempDepartmentLK.Add(New LKDepartmentViewModel() With {.LKDepartmentModel = tempModel})
                Next
                Me.DepartmentLK = CompletedTempDepartmentLK
            Else
                Me.DepartmentLK = New List(Of LKDepartmentViewModel)
            End If
            'Force Update the GUI
            Me.RaisePropertyChanged("AvailableDepartmentLK")
            Me.RaisePropertyChanged("Department_DisplayName")

            Dim LedgerCodeReply As ServerLKModelListReplyContext(Of LKLedgerCodeModel) = Await New LedgerCodeProxy(Me.UseMaster, False).LedgerCodeLookupAsync("").ConfigureAwait(False)
            Dim CompletedTempLedgerCodeLK As New List(Of LKLedgerCodeViewModel)
            If LedgerCodeReply.Success Then
                For Each tempModel As LKLedgerCodeModel In LedgerCodeReply.ModelList
                    CompletedTempLedgerCodeLK.Add(New LKLedgerCodeViewModel() With {.LKLedgerCodeModel = tempModel})
                Next
                Me.LedgerCodeLK = CompletedTempLedgerCodeLK
            Else
                Me.LedgerCodeLK = New List(Of LKLedgerCodeViewModel)
            End If
            'Force Update the GUI
            Me.RaisePropertyChanged("AvailableLedgerCodeLK")
            Me.RaisePropertyChanged("LedgerCode_DisplayName")

            Dim NoteOfInterestAreaReply As ServerLKModelListReplyContext(Of LKNoteOfInterestAreaModel) = Await New NoteOfInterestAreaProxy(Me.UseMaster, False).NoteOfInterestAreaLookupAsync("").ConfigureAwait(False)
            Dim CompletedTempNoteOfInterestAreaLK As New List(Of LKNoteOfInterestAreaViewModel)
            If NoteOfInterestAreaReply.Success Then
                For Each tempModel As LKNoteOfInterestAreaModel In NoteOfInterestAreaReply.ModelList
                    CompletedTempNoteOfInterestAreaLK.Add(New LKNoteOfInterestAreaViewModel() With {.LKNoteOfInterestAreaModel = tempModel})
                Next
                Me.NoteOfInterestAreaLK = CompletedTempNoteOfInterestAreaLK
            Else
                Me.NoteOfInterestAreaLK = New List(Of LKNoteOfInterestAreaViewModel)
            End If
            'Force Update the GUI
            Me.RaisePropertyChanged("AvailableNoteOfInterestAreaLK")
            Me.RaisePropertyChanged("NoteOfInterestArea_DisplayName")

            Dim ServiceTypeReply As ServerLKModelListReplyContext(Of LKServiceTypeModel) = Await New ServiceTypeProxy(Me.UseMaster, False).ServiceTypeLookupAsync("").ConfigureAwait(False)
            Dim CompletedTempServiceTypeLK As New List(Of LKServiceTypeViewModel)
            If ServiceTypeReply.Success Then
                For Each tempModel As LKServiceTypeModel In ServiceTypeReply.ModelList
                    CompletedTempServiceTypeLK.Add(New LKServiceTypeViewModel() With {.LKServiceTypeModel = tempModel})
                Next
                Me.ServiceTypeLK = CompletedTempServiceTypeLK
            Else
                Me.ServiceTypeLK = New List(Of LKServiceTypeViewModel)
            End If
            'Force Update the GUI
            Me.RaisePropertyChanged("AvailableServiceTypeLK")
            ' This list raises ResourceServiceType_DisplayName as its display name notification.
            Me.RaisePropertyChanged("ResourceServiceType_DisplayName")

            Dim TeacherActivityTypeReply As ServerLKModelListReplyContext(Of LKTeacherActivityTypeModel) = Await New TeacherActivityTypeProxy(Me.UseMaster, False).TeacherActivityTypeLookupAsync("").ConfigureAwait(False)
            Dim CompletedTempTeacherActivityTypeLK As New List(Of LKTeacherActivityTypeViewModel)
            If TeacherActivityTypeReply.Success Then
                For Each tempModel As LKTeacherActivityTypeModel In TeacherActivityTypeReply.ModelList
                    CompletedTempTeacherActivityTypeLK.Add(New LKTeacherActivityTypeViewModel() With {.LKTeacherActivityTypeModel = tempModel})
                Next
                Me.TeacherActivityTypeLK = CompletedTempTeacherActivityTypeLK
            Else
                Me.TeacherActivityTypeLK = New List(Of LKTeacherActivityTypeViewModel)
            End If
            'Force Update the GUI
            Me.RaisePropertyChanged("AvailableTeacherActivityTypeLK")
            Me.RaisePropertyChanged("TeacherActivityType_DisplayName")

            Dim UserReply As ServerLKModelListReplyContext(Of LKUserModel) = Await New UserProxy(Me.UseMaster, False).UserLookupAsync("").ConfigureAwait(False)
            Dim CompletedTempUserLK As New List(Of LKUserViewModel)
            If UserReply.Success Then
                For Each tempModel As LKUserModel In UserReply.ModelList
                    CompletedTempUserLK.Add(New LKUserViewModel() With {.LKUserModel = tempModel})
                Next
                Me.UserLK = CompletedTempUserLK
            Else
                Me.UserLK = New List(Of LKUserViewModel)
            End If
            'Force Update the GUI
            Me.RaisePropertyChanged("AvailableUserLK")
            ' One user list backs two display names, so both Manager_DisplayName and
            ' AssistantManager_DisplayName are notified.
            Me.RaisePropertyChanged("Manager_DisplayName")
            Me.RaisePropertyChanged("AssistantManager_DisplayName")
        End If

        ' This sits outside the LookupsLoaded guard, so it runs on every call, including calls
        ' after the lists are already loaded.
        Await Me.LoadLookupsCompletedAsync()

        Return True
    End Function

#Region "LK Lookup Only"

#Region "Lookup Only - ServiceTypeCategory LK List"

#End Region

#Region "Lookup Only - BookingType LK List"

#End Region

#Region "LookupOnly - StartDateOption LK List"

#End Region

#End Region

End Class
