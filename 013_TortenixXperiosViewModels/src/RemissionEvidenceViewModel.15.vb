' Saves a remission evidence record, mirrors the change into a sync store, and opens the record's
' attachment. Saving runs the before-update hook, then the proxy update, then the after-update
' hook, and stops at the first failed reply. After that it clears Modified and sends an add/modify
' or a delete to sync. The OpenAttachment command opens LinkURL directly when it is set. Otherwise
' it fetches a secure container URI from the blob manager proxy, caches it in m_URI and opens that
' in the default browser.
Imports System.ComponentModel
Imports System.Net.Http
Imports System.Runtime.CompilerServices
Imports Microsoft.SqlServer
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports HtmlAgilityPack

Partial Public Class RemissionEvidenceViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Save and Load"

#Region "Save Data"

    ''' <summary>
    ''' A failing reply is returned unchanged, so Modified stays True and nothing is sent to sync;
    ''' the sync step's outcome never reaches the returned reply.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        ' save the model record first
        Dim Reply As ServerReplyContext = Await BeforeUpdateUserCodeAsync()
        If NOT Reply.Success Then Return Reply

        Dim RemissionEvidenceProxy As RemissionEvidenceProxy = New RemissionEvidenceProxy(UseMaster)
        Reply = Await RemissionEvidenceProxy.UpdateRemissionEvidenceModelAsync(ItemModel)
        If NOT Reply.Success Then Return Reply

        Reply = Await AfterUpdateUserCodeAsync()
        If NOT Reply.Success Then Return Reply

        ' set modified to false
        Modified = False

        ' update the LKData
        Await UpdateLKDataAsync(RemissionEvidenceProxy)

        ' return the reply
        Return Reply

    End Function

    ''' <summary>
    ''' Builds a fresh model from the view model's current property values instead of passing
    ''' ItemModel; a record that is neither added, modified nor deleted sends nothing.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(ByVal RemissionEvidenceProxy As RemissionEvidenceProxy) As Task
        If ItemModel.WasAddedOrModified
            Dim TestModel As RemissionEvidenceModel = New RemissionEvidenceModel With { _
                .RemissionEvidence = me.RemissionEvidence, _
                .ActivityID = me.ActivityID, _
                .RemissionEvidenceDsc = me.RemissionEvidenceDsc, _
                .MediaType = me.MediaType, _
                .FileExtension = me.FileExtension, _
                .LinkURL = me.LinkURL, _
                .DateEvidenceProvided = me.DateEvidenceProvided _
                }
            TestModel.ServiceTypeCategory = Me.ServiceTypeCategory
            TestModel.TuitionApplicant = me.TuitionApplicant
            TestModel.GroupMemberID = me.GroupMemberID
            TestModel.HireID = me.HireID
            await RemissionEvidenceProxy.UpdateRemissionEvidenceToSyncAsync(true, TestModel)
        ElseIf ItemModel.WasDeleted
            ' Deletion needs only the key, so just RemissionEvidence is passed.
            Await RemissionEvidenceProxy.DeleteRemissionEvidenceToSyncAsync(True, RemissionEvidence)
        End If
    End Function

#End Region

#Region "Load Lookups"

    ''' <summary>
    ''' No lookups are fetched; the flag is set and True is returned at once.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        ' the load lookups
        LookupsLoaded = true

        ' return true
        Return Await Task.FromResult(Of Boolean)(True)

    End Function

#End Region

#End Region

#Region "Command Processing"

#Region "Process Command"

    Public Overrides Async Function ProcessCommandAsync(ByVal Param As Object) As Task(Of CommandReplyContext)
        Select Case CStr(Param)
            Case "OpenAttachment"
                ' A non-empty LinkURL takes priority over a stored attachment.
                If Me.LinkURL <> "" Then
                    ' we open it in default browser
                    Dim sInfo As New ProcessStartInfo(LinkURL) With {
                          .UseShellExecute = True
                    }

                    Process.Start(sInfo)
                Else
                    ' The attachment path runs in the background without being awaited, so the
                    ' command reports success before the URI is fetched or any failure is known.
                    Task.Run(Function() OpenAttachmentAsync())
                End If
                return New CommandReplyContext(True)
        End Select
        ' Any other parameter falls through to the base command handling.
        Return Await MyBase.ProcessCommandAsync(Param)
    End Function

#End Region

#Region "Process OpenAttachment"

    ''' <summary>
    ''' The container is keyed by the current customer number and this record's RemissionEvidence
    ''' value; on failure m_URI is left unchanged.
    ''' </summary>
    Private Async Function GetSecureURIAsync() As Task

        Dim ContainerGID As String = Me.RemissionEvidence.ToString
        Dim AccountNumber As String = XperiosViewModel.CurrentCustomerModel.CustomerNo.ToString
        Dim PurgeDays As Integer = 60

        ' get the container SAS uri
        Dim Reply As ServerURIReplyContext
        Reply = Await (New AzureBlobManagerProxy()).GetContainerSecureURIAsync(AzureStoreAccountEnum.Xperios, AccountNumber, "RemissionEvidence", ContainerGID, PurgeDays) ' 60 days to remove from server
        ' if success then set it
        If Reply.Success Then
            m_URI = Reply.URI.ToString
            ' Raising the change notification lets bound views pick up the new URI.
            RaisePropertyChanged("URI")
        End If

    End Function

    Private Async Function OpenAttachmentAsync() As Task
        ' The secure URI is fetched only when none is held and is reused on later opens; if the
        ' fetch fails, nothing is opened.
        If URI = "" Then
            Await GetSecureURIAsync
        End If
        If URI <> "" Then
            ' we open it in default browser
            Dim sInfo As New ProcessStartInfo(URI) With {
                    .UseShellExecute = True
                    }

            Process.Start(sInfo)
        End If
    End Function

#End Region

#End Region

End Class
