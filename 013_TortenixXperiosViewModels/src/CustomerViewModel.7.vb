' Adds customer-specific command handling and start-up loading to the view model. Commands reach
' the base class first, and only unhandled ones are matched here. Loading fetches a cryptography
' key before the base data load runs, and the base load is skipped if fetching the key fails.
Imports System.Text.Json

Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy

Partial Public Class CustomerViewModel
    Implements IContactTypeViewModel

    Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of CommandReplyContext)
        Dim Reply As CommandReplyContext = Await MyBase.ProcessCommandAsync(Param)
        ' A command the base class already handled is not processed again.
        If Reply.CommandProcessed = True Then Return Reply

        Select Case CStr(Param)
            Case "RegenAPIKeys"
                ' Declining still returns a processed reply, so the keys stay unchanged.
                If Question(XperiosLanguage.GetLanguageString("RefreshAPIKeys", "RefreshAsync API Keys"), XperiosLanguage.GetLanguageString("RefreshAPIKeysQuestion", "Refreshing API keys will invalidate your existing keys.  Any third party software using these keys will have to be updated with the new keys.  Do you wish to continue to refresh?")) = False Then Return New CommandReplyContext(True)

                Me.APIKey0 = Guid.NewGuid()
                Me.APIKey1 = Guid.NewGuid()
                Me.APIKey2 = Guid.NewGuid()
                Reply = New CommandReplyContext(True)
            Case "DecryptDatabasePassword"
                Me.ShowDecryptDatabasePassword = Not Me.ShowDecryptDatabasePassword
                ' The tooltip text changes with the toggle, so bindings are told to refresh it.
                Me.RaisePropertyChanged("DecryptDatabasePassword_ToolTip")
            Case "DecryptCustomerKey"
                Me.ShowDecryptedCustomerKey = Not Me.ShowDecryptedCustomerKey
                Me.RaisePropertyChanged("DecryptCustomerKey_ToolTip")
        End Select

        Return Reply
    End Function

    Public Overrides Async Function InitialiseDataloadAsync() As Task(Of ServerReplyContext)
        Using proxy As New ConfigurationProxy
            Dim KeyResponse As ServerObjectReplyContext(Of String) = Await proxy.RequestCryptographyKey
            If KeyResponse.Success = True Then
                ' Cryptography is set before the base load runs.
                Me.Cryptography = New Core.Cryptography(KeyResponse.ReplyObject)
            Else
                ' On failure, the key request's reply is returned and the base load never runs.
                Return KeyResponse
            End If
        End Using

        Return Await MyBase.InitialiseDataloadAsync()
    End Function


End Class
