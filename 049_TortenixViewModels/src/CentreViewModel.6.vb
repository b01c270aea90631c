' Sends a centre's pending change to the sync store and loads its area and teacher lookup lists.
' UpdateLKData chooses an update or a delete from the model's change flags. LoadLookups fetches
' both lists once, guarded by LookupsLoaded, wraps each returned model in a view model, and raises
' change notifications so the bound lookup and display-name properties refresh.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Tortenix.Core.Extensions
Imports Tortenix.Models
Imports Tortenix.DataProxy

Partial Public Class CentreViewModel
    Inherits RecordCardBaseViewModel(Of CentreModel)
    Implements IContactTypeViewModel

    Public Async Function UpdateLKData(CentreProxy As CentreProxy) As Task

        ' Added or modified is checked first, and a record with neither flag sends nothing.
        If ItemModel.WasAddedOrModified Then

            ' The sync copy carries only these six fields from the centre.
            Dim newCentre As New syncCentreModel
            newCentre.CentreID = CentreID
            newCentre.Area = Area
            newCentre.Manager = Manager
            newCentre.FinancialCode = FinancialCode
            newCentre.Archive = Archive
            newCentre.ArchivedDate = ArchivedDate

            Await CentreProxy.UpdateCentreToSyncAsync(True, newCentre, False)

        ElseIf ItemModel.WasDeleted Then

            Await CentreProxy.DeleteCentreToSyncAsync(True, CentreID, False)

        End If

    End Function

    Public Overrides Async Function LoadLookups() As Task(Of Boolean)

        ' The flag is set before the first await, so a call made during the fetch returns without
        ' loading again; a failed fetch still leaves it set, so the lists are not retried.
        If LookupsLoaded = False Then
            LookupsLoaded = True

            Dim AreaProxy As New AreaProxy
            Dim AreaReply As ServerLKModelListReplyContext(Of LKAreaModel) = Await AreaProxy.AreaLookupAsync("", False).ConfigureAwait(False)

            ' The list is filled in a temporary and then assigned in one step, so AreaLK is never
            ' seen half-built.
            Dim TempAreaLK As New List(Of LKAreaViewModel)
            If AreaReply.Success Then
                For Each model As LKAreaModel In AreaReply.ModelList
                    Dim NewAreaLK As New LKAreaViewModel
                    NewAreaLK.LKAreaModel = model
                    TempAreaLK.Add(NewAreaLK)
                Next
                AreaLK = TempAreaLK
            Else
                ' A failed reply leaves an empty list rather than Nothing.
                AreaLK = New List(Of LKAreaViewModel)
            End If
            RaisePropertyChanged("AvailableAreaLK")
            RaisePropertyChanged("Area_DisplayName")
            RaisePropertyChanged("Area_DisplayName")


            Dim TeacherProxy As New TeacherProxy
            Dim TeacherReply As ServerLKModelListReplyContext(Of LKTeacherModel) = Await TeacherProxy.TeacherLookupAsync("", False).ConfigureAwait(False)

            Dim TempTeacherLK As New List(Of LKTeacherViewModel)
            If TeacherReply.Success Then
                For Each model As LKTeacherModel In TeacherReply.ModelList
                    Dim NewTeacherLK As New LKTeacherViewModel
                    NewTeacherLK.LKTeacherModel = model
                    TempTeacherLK.Add(NewTeacherLK)
                Next
                TeacherLK = TempTeacherLK
            Else
                ' A failed reply leaves an empty list here too.
                TeacherLK = New List(Of LKTeacherViewModel)
            End If
            RaisePropertyChanged("AvailableTeacherLK")
            RaisePropertyChanged("Teacher_DisplayName")
            RaisePropertyChanged("Manager_DisplayName")

        End If

        ' This is True on every path, including failed fetches and repeat calls.
        Return True

    End Function

End Class
