' Partial view model for a parameter portal that customises saving, lookup loading, validation and
' post-fetch processing. SaveDataAsync runs BeforeUpdateProcessUserCodeAsync, then, only for an
' added, modified or deleted item, BeforeUpdateUserCodeAsync, the proxy update and
' AfterUpdateUserCodeAsync, and finally AfterUpdateProcessUserCodeAsync. Each step returns a
' ServerReplyContext, and the first failure is handed back without running later steps.
' OKToSaveAsync and BeforeUpdateUserCodeAsync both reject text fields longer than 4000 characters.
' LoadLookupsAsync fills TortenixFormLK at most once per instance, guarded by LookupsLoaded.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports VelneNor.SDK
Imports System
Imports System.Net.Http
Imports System.Text.Json
Imports System.IO.Compression
Imports System.Xml.Serialization
Imports Azure.Storage
Imports Azure.Storage.Blobs
Imports Azure.Storage.Blobs.Models

Partial Public Class ParameterPortalViewModel

#Region "User Code Save & Delete Overrides"


    ''' <summary>
    ''' Save Data Method
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim TmpReply As ServerReplyContext

        ' This runs before the change check, so it executes even when the item has nothing to
        ' save.
        TmpReply = Await BeforeUpdateProcessUserCodeAsync()
        If Not TmpReply.Success Then
            Return TmpReply
        End If

        Dim _ParameterPortalProxy As New ParameterPortalProxy(UseMaster, False)

        ' When nothing changed, TmpReply still holds the successful reply from the pre-process
        ' step, so the after-process step still runs.
        If ItemModel.IsAddedOrModifiedOrDeleted() Then

            'Save Here
            TmpReply = Await BeforeUpdateUserCodeAsync()
            If Not TmpReply.Success Then Return TmpReply
            ' UpdateStages rises before the proxy call and UpdateProgress after it, so the two
            ' counters differ while the update is in flight.
            UpdateStages += 1
            TmpReply = Await _ParameterPortalProxy.UpdateParameterPortalModelAsync(ItemModel)
            UpdateProgress += 1

            If TmpReply.Success Then
                TmpReply = Await AfterUpdateUserCodeAsync()
                ' Modified is cleared only when both the update and the after-update hook succeed;
                ' otherwise it stays set and the failing reply is returned.
                If TmpReply.Success Then
                    'No need to clear cache as BeforeUpdateUserCodeAsync has cleared cache
                    Modified = False
                End If
            End If
        End If

        ' A failure anywhere above skips the after-process hook.
        If TmpReply.Success Then

            TmpReply = Await AfterUpdateProcessUserCodeAsync()

        End If

        Return TmpReply
    End Function

    ''' <summary>
    ''' Load Other system bits Method
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        If Not LookupsLoaded Then

            ' The flag is set before any await, so a second call made during or after a failed
            ' load skips reloading.
            LookupsLoaded = True

            ' ConfigureAwait(False) lets the list assignment and property notifications below
            ' continue without returning to the calling context.
            Dim tmpModelReply As ServerLKModelListReplyContext(Of LKTortenixFormModel) = Await (New TortenixFormProxy(UseMaster, False)).TortenixFormLookupAsync("").ConfigureAwait(False)
            Dim TmpVMList As New List(Of LKTortenixFormViewModel)

            If tmpModelReply.Success Then

                For Each Item As LKTortenixFormModel In tmpModelReply.ModelList

                    TmpVMList.Add(New LKTortenixFormViewModel() With {.LKTortenixFormModel = Item})
                Next

                TortenixFormLK = TmpVMList
            Else
                ' A failed lookup leaves an empty list rather than Nothing.
                TortenixFormLK = New List(Of LKTortenixFormViewModel)
            End If
            ' Both notifications fire on success and on failure.
            RaisePropertyChanged("AvailableTortenixFormLK")
            RaisePropertyChanged("DetailedMedicalForm_DisplayName")

        End If
        ' The completion hook runs on every call, including calls that skip loading.
        Await LoadLookupsCompletedAsync()
        Return True
    End Function

    ''' <summary>
    ''' Option AllowSave Method
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Async Function OKToSaveAsync() As Task(Of ServerReplyContext)
        'To change standard form save logic, add any additional checks in here, eg:

        Dim TmpReply As New ServerReplyContext

        ' The checks run in a fixed order and only the first over-long field is reported; for
        ' example, a 4001-character privacy text fails here, while exactly 4000 characters passes.
        If Me.PrivacyText.Length > 4000 Then
            TmpReply.SetError("Privacy Text Validation", "The text entered for Privacy Text is too long - please reduce or place your Privacy Text on a web site and use the Privacy URL")
            Return TmpReply
        End If

        If Me.AgeOfResponsibilityText.Length > 4000 Then
            TmpReply.SetError("Age Of Responsibility Text", "The text entered for Age Of Responsibility Text is too long - please reduce")
            Return TmpReply
        End If

        If Me.HeaderBandText.Length > 4000 Then
            TmpReply.SetError("Header Band Text", "The text entered Header Band Text is too long - please reduce")
            Return TmpReply
        End If

        If Me.FooterBandText.Length > 4000 Then
            TmpReply.SetError("Footer Band Text", "The text entered Footer Band Text is too long - please reduce")
            Return TmpReply
        End If

        If Me.MedicalDisclaimer.Length > 4000 Then
            TmpReply.SetError("Medical Disclaimer Text Validation", "The text entered for Medical Disclaimer Text is too long - please reduce or place your Text on a web site and use the Medical Disclaimer URL")
            Return TmpReply
        End If

        ' Base validation is reached only when all five length checks pass.
        Return Await MyBase.OKToSaveAsync()

    End Function


#Region "Extra Methods / properties"

    ''' <summary>
    ''' Called in Normal Screens only, after GetItemAsync
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Async Function AfterGetItemAsync() As Task(Of ServerReplyContext)

        ' Portal media data is loaded before the base post-fetch processing runs.
        Await GetPortalMediaDataAsync()

        Return Await MyBase.AfterGetItemAsync()


    End Function


    Public Overrides Async Function BeforeUpdateUserCodeAsync() As Task(Of ServerReplyContext)

        ' Because SaveDataAsync calls this only for a changed item, a failure here returns before
        ' the proxy update, so nothing is written.
        If Me.OptionPageConnectionHtml.Length > 4000 Then
            Dim TmpReply As New ServerReplyContext
            TmpReply.SetError("Option Page Connection HTML Validation", "The HTML entered for Option Page Connection HTML is too long - please reduce")
            Return TmpReply
        End If

        If Me.OptionPageIndividualHtml.Length > 4000 Then
            Dim TmpReply As New ServerReplyContext
            TmpReply.SetError("Option Page Individual HTML Validation", "The HTML entered for Option Page Individual HTML is too long - please reduce")
            Return TmpReply
        End If

        If Me.OptionPageOrganisationHtml.Length > 4000 Then
            Dim TmpReply As New ServerReplyContext
            TmpReply.SetError("Option Page Organisation HTML Validation", "The HTML entered for Option Page Organisation HTML is too long - please reduce")
            Return TmpReply
        End If

        If Me.OptionPageHeader.Length > 4000 Then
            Dim TmpReply As New ServerReplyContext
            TmpReply.SetError("Option Page Header Validation", "The HTML entered for Option Page Header is too long - please reduce")
            Return TmpReply
        End If

        If Me.OptionPageBanner.Length > 4000 Then
            Dim TmpReply As New ServerReplyContext
            TmpReply.SetError("Option Page Banner Validation", "The HTML entered for Option Page Banner is too long - please reduce")
            Return TmpReply
        End If


        ' HTMLSave is set only after all five HTML length checks pass, just before the base hook
        ' runs.
        HTMLSave = True

        Return Await MyBase.BeforeUpdateUserCodeAsync()

    End Function

#End Region


#End Region


End Class
