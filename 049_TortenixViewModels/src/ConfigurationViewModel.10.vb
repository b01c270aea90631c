' Handles commands from the configuration record card: regenerating the two API keys, copying
' either key to the clipboard, and passing any other command to the base view model. Regeneration
' asks for confirmation when a key is already present, then re-fetches the current customer,
' writes two new GUID keys, saves it, updates the local properties and asks the connection servers
' to refresh their API cache. Each failed step shows an error and skips the steps after it.
Imports System.Runtime.InteropServices

Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Zendevio.Models


Partial Public Class ConfigurationViewModel
    Inherits RecordCardBaseViewModel(Of ConfigurationModel)

    Private Enum TabIndexEnum As Integer
        Detail = 0
        TuitionOptions = 1
        FinanceOptions = 2
        EmailTemplates = 3
        APIKeys = 4
    End Enum

    Public Overrides Async Function ProcessCommandAsync(Param As String) As Task(Of CommandReplyContext)

        Select Case Param
            Case "GenerateAPIs"

                Dim result As Boolean = True

                If Not Me.APIKey1 = "" Or Not Me.m_APIKey2 = "" Then
                    result = Question("Refresh API Keys", "Refreshing API keys will invalidate your existing keys.  Any third party software using these keys will have to be updated with the new keys.  Do you wish to continue to refresh")
                End If

                ' Declining the prompt leaves both keys untouched but still returns a successful
                ' reply.
                If result = False Then
                    Return New CommandReplyContext(True)
                End If

                ' The default GUID text form, uppercased, is what Guid.Parse turns back into the
                ' customer's key fields below.
                Dim newAPIKey1 As String = Guid.NewGuid().ToString.ToUpper()
                Dim newAPIKey2 As String = Guid.NewGuid().ToString.ToUpper()

                '
                ' Re-fetch and update on API Key change so other servers and cache up to date
                '
                Dim cp1 As CustomerProxy = New CustomerProxy()
                ' The customer is read fresh from the server so the update is applied to its
                ' current record rather than a local copy.
                Dim msg1 As ServerModelReplyContext(Of CustomerModel) = Await cp1.GetCustomerAsync(ViewModels.EnsembleViewModel.CurrentCustomer.CustomerID, 0, False, True)
                If Not msg1.Success Then
                    DisplayErrorMessage("Get Customer Record", msg1.ErrorContext, Nothing)
                Else
                    msg1.Model.APIKey1 = Guid.Parse(newAPIKey1)
                    msg1.Model.APIKey2 = Guid.Parse(newAPIKey2)
                    msg1.Model.MarkAsModified()
                    Dim msg2 As ServerReplyContext = Await cp1.UpdateCustomerAsync(msg1.Model, True)
                    If Not msg2.Success Then
                        DisplayErrorMessage("Update API Keys", msg2.ErrorContext, Nothing)
                    Else
                        ' The displayed keys change only after the server has saved them.
                        Me.APIKey1 = newAPIKey1
                        Me.APIKey2 = newAPIKey2

                        ' Also must update the API cache on the connection servers (Surrogate Key to API Key)
                        Dim cmp As ConnectionManagerProxy = New ConnectionManagerProxy()
                        ' Runs only after a successful save, so the connection servers' cache is
                        ' refreshed with keys that are already stored.
                        Dim msg As ServerReplyContext = Await cmp.RefeshAPICache(ViewModels.EnsembleViewModel.CurrentCustomer.CustomerID)
                        If Not msg.Success Then
                            DisplayErrorMessage("Refresh API Keys", msg.ErrorContext, Nothing)
                        End If

                    End If
                End If
                ' This reply reports success even when a step above failed and showed an error.
                Return New CommandReplyContext(True)
            Case "CopyAPIKey1"
                ClipboardSave(APIKey1)
                Return New CommandReplyContext(True)
            Case "CopyAPIKey2"
                ClipboardSave(APIKey2)
                Return New CommandReplyContext(True)
            Case Else
                '
                ' Send remaining commands to base class
                '
                Return Await MyBase.ProcessCommandAsync(Param)
        End Select

    End Function

End Class
