' Holds part of a configuration view model: tab positions, loading the language lookup, saving the
' customer record and handling API key commands. Saving first runs the customer view model's
' before-update step and only then sends changed customer data through a customer proxy. API key
' commands work on the two keys held by CustomerViewModel. Any command string not handled here is
' passed to the base class.
Option Explicit On
Option Infer On
Option Strict On
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.CollectionsExtensions
Imports Tortenix.Xperios.Core.Culture
Imports Tortenix.Xperios.Core.Printing.Properties
Imports Tortenix.Xperios.Core.Scheduling.Properties
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports System.Runtime.CompilerServices

Partial Public Class ConfigurationViewModel

#Region "Enums"

    ''' <summary>
    ''' Integer positions 0 to 10, one per configuration tab; renumbering a member changes which tab
    ''' that index refers to.
    ''' </summary>
    Private Enum TabIndexEnum As Integer
        Detail = 0
        SystemOptions = 1
        FinanceOptions = 2
        Teachers = 3
        Pupils = 4
        CommunicationOptions = 5
        Connections = 6
        Languages = 7
        Modules = 8
        Payments = 9
        TandCs = 10
    End Enum

#End Region

#Region "Methods - Load ViewModel"


#End Region

#Region "Methods - LanguagesLookupAsync"

    Private Async Function GetLanguagesLookupAsync() As Task

        'Initialise if not already
        Dim SRC = Await Me.LanguageViewModelCollection.GetLookupListAsync()
        ' On failure an error is shown and the change notification is skipped, so bound views keep
        ' the old filtered list.
        If Not SRC.Success Then
            DisplayErrorMessage("Get Languages", SRC.ErrorContext, True)
            Return
        End If

        'Fire property change
        RaisePropertyChanged("FilteredSelectedLanguagesList")

    End Function

#End Region

#Region "Methods - Save Records"

    Public Async Function SaveCustomerRecordAsync() As Task(Of ServerReplyContext)
        Dim SRC As ServerReplyContext

        ' A failed before-update step stops the save, and its reply is returned unchanged.
        SRC = Await Me.CustomerViewModel.BeforeUpdateUserCodeAsync
        If Not SRC.Success Then Return SRC

        Using DP As New CustomerProxy(True)
            'Update Model 
            If CustomerViewModel.ItemModel IsNot Nothing AndAlso
                            CustomerViewModel.ItemModel.IsAddedOrModifiedOrDeleted Then

                ' Runs only for a model that exists and is added, modified or deleted; otherwise
                ' the before-update reply is returned as the result.
                SRC = Await DP.UpdateCustomerModelAsync(CustomerViewModel.ItemModel)
                If Not SRC.Success Then
                    ' The error is shown here, and the failing reply is still returned so the
                    ' caller can react to it.
                    DisplayErrorMessage("Saving Customer Record", SRC.ErrorContext)
                End If

            End If
        End Using
        Return SRC
    End Function


#End Region

#Region "Methods - Process Commands"

    Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of Xperios.Core.CommandReplyContext)

        Select Case CStr(Param)

            Case "GenerateAPIs"
                ' Asks first only when a key already exists; with neither key set, new keys are
                ' made without a prompt.
                If Me.CustomerViewModel.APIKey1 IsNot Nothing Or Me.CustomerViewModel.APIKey2 IsNot Nothing Then

                    Dim DORefresh = Question(XperiosLanguage.GetLanguageString("RefreshAPIKeys", "RefreshAsync API Keys"),
                                      XperiosLanguage.GetLanguageString("RefreshAPIKeysQuestion",
                                      "Refreshing API keys will invalidate your existing keys.  Any third party software using these keys will have to be updated with the new keys.  Do you wish to continue to refresh?"))
                    ' Declining still returns success, and the existing keys are left as they
                    ' were.
                    If Not DORefresh Then Return New CommandReplyContext(True)

                End If

                'Generate new Keys
                Me.CustomerViewModel.APIKey1 = Guid.NewGuid
                Me.CustomerViewModel.APIKey2 = Guid.NewGuid
                ' Marks the configuration as changed and sets the API cache refresh flag.
                Me.Modified = True
                Me.RefreshAPICache = True

                'return
                Return New CommandReplyContext(True)

            Case "RefreshAPIs"

                Using DP As New ConnectionManagerProxy
                    'Refresh
                    Dim SRC = Await DP.RefeshAPICache(XperiosViewModel.CurrentCustomerModel.CustomerID)
                    ' A successful refresh shows a message and falls through to the success reply;
                    ' a failure returns its error context at once.
                    If SRC.Success Then DisplayMessage("Refresh Keys", "Api Keys have been Refreshed") Else Return New CommandReplyContext("Refresh Keys", SRC.ErrorContext)

                End Using

                Return New CommandReplyContext(True)

            Case "CopyAPIKey1"
                'Copy API Key to ClipBoard
                ClipboardSave(CustomerViewModel.APIKey1.ToString)
                Return New CommandReplyContext(True)

            Case "CopyAPIKey2"
                'Copy API Key to ClipBoard
                ClipboardSave(CustomerViewModel.APIKey2.ToString)
                Return New CommandReplyContext(True)

            Case Else 'try parent
                Return Await MyBase.ProcessCommandAsync(Param)

        End Select

    End Function

#End Region

End Class
