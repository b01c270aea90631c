' Loads, saves and syncs one pupil-school record for this view model. GetItemAsync stores the
' dependants mask and returns early when no update is needed. Otherwise it loads lookups only when
' there is no parent collection, fetches the record through a PupilSchoolProxy and runs the
' after-get hook. SaveDataAsync runs the before-update hook, the proxy update and the after-update
' hook, returning at the first failed step. It then passes the same proxy to UpdateLKDataAsync.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Microsoft.VisualBasic.CompilerServices

Partial Public Class PupilSchoolViewModel
    Inherits ListModifyItemBaseViewModel


    Public Overrides Async Function GetItemAsync(ID As System.Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        Me.IncludeDependantsMask = IncludeDependantsMask

        ' When no update is required, a new empty reply comes back and ItemModel is left as it
        ' was.
        If Await UpdateRequiredAsync() = False Then Return New ServerReplyContext

        ' Only a standalone view model loads its own lookups here.
        If Me.ParentCollection Is Nothing Then

            Me.LookupsLoaded = Await LoadLookupsAsync()

        End If

        BeforeGetItem()

        Dim rtn As ServerModelReplyContext(Of PupilSchoolModel) = Await New PupilSchoolProxy(Me.UseMaster, False).GetPupilSchoolModelAsync(ID)
        If rtn.Success Then
            ' A successful call that finds no record is turned into a not-found failure.
            If rtn.Model Is Nothing Then
                rtn.ResultInformation = ""
                rtn.Success = False
                rtn.ErrorContext = New ErrorContext($"PupilSchool with ID {ID} not found", "", "")
                Return rtn.ToServerReplyContext
            Else
                Me.ItemModel = rtn.Model
            End If

            ' The method's return comes from rtn alone, whatever these two calls report.
            Dim sr As ServerReplyContext = Await LoadLinkedTablesAsync()
            sr = Await AfterGetItemAsync()

            ' Freshly fetched data is not counted as a user change.
            Me.Modified = False

        End If

        Return rtn.ToServerReplyContext

    End Function

    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return New ServerReplyContext
    End Function

    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return New ServerReplyContext
    End Function

    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)

        Dim sr As ServerReplyContext = Await BeforeUpdateUserCodeAsync()
        If sr.Success = False Then Return sr

        Dim PupilSchoolProxy As New PupilSchoolProxy(Me.UseMaster, False)

        sr = Await PupilSchoolProxy.UpdatePupilSchoolModelAsync(Me.ItemModel)
        If sr.Success = False Then Return sr

        sr = Await AfterUpdateUserCodeAsync()
        If sr.Success = False Then Return sr

        Me.Modified = False

        ' This sync step runs after Modified is cleared, and its outcome does not change sr.
        Await UpdateLKDataAsync(PupilSchoolProxy)

        Return sr

    End Function

    Public Async Function UpdateLKDataAsync(PupilSchoolProxy As PupilSchoolProxy) As Task

        ' An added or modified item sends a new model copied from this view model's properties. A
        ' deleted item sends only its PupilSchool key. Any other state sends nothing.
        If Me.ItemModel.WasAddedOrModified() Then

            Dim PupilSchoolModel As New Tortenix.Xperios.Models.PupilSchoolModel With {.PupilSchool = Me.PupilSchool, .SchoolID = Me.SchoolID, .PupilID = Me.PupilID, .EducationEstablishment = Me.EducationEstablishment, .StartDate = Me.StartDate, .EndDate = Me.EndDate}
            Await PupilSchoolProxy.UpdatePupilSchoolToSyncAsync(True, PupilSchoolModel)

        ElseIf Me.ItemModel.WasDeleted() Then
            Await PupilSchoolProxy.DeletePupilSchoolToSyncAsync(True, Me.PupilSchool)
        End If


    End Function

    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        ' Nothing is fetched, so lookups always count as loaded.
        Me.LookupsLoaded = True


        Return True

    End Function


End Class
