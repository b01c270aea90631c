' Loads a hire record and its related data for the hire view model. GetItemAsync checks whether a
' refresh is needed and loads lookups when the model stands alone. It then fetches the hire
' through the proxy, loads linked tables, runs the after-load step and clears the modified flag.
' The school and centre contact view models are created lazily from SchoolID and CentreID, and
' they raise a property change so bindings pick them up.
Imports System.Runtime.CompilerServices
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models

''' ----------------------------------------------------------------------------
''' <summary>
''' View Model for the Hire Module
''' </summary>
''' ----------------------------------------------------------------------------
Partial Public Class HireViewModel

#Region "Private Methods"

    ''' <summary>
    ''' Checks if the school lookup item has been loaded, gets it if not
    ''' </summary>
    ''' <returns></returns>
    Private Async Function LoadSchoolContact() As Task(Of ServerReplyContext)

        Dim SRC As New ServerReplyContext()
        ' The lookup is skipped when the contact view model already exists or no school is set,
        ' and the caller then gets a fresh reply context.
        If (Me.m_SchoolContactViewModel Is Nothing AndAlso Me.SchoolID.HasValue) Then

            ' The field is assigned before the lookup is awaited, so a failed lookup still leaves
            ' it set and later calls will not retry.
            Me.m_SchoolContactViewModel = New ContactViewModel(RootViewModel, Me, True) With {
                .ID = Me.SchoolID.Value
            }

            SRC = Await Me.m_SchoolContactViewModel.GetLookupItemAsync()

            If Not SRC.Success Then
                DisplayErrorMessage("LoadAsync School Contact Lookup", SRC.ErrorContext, True, Nothing)
            Else
                ' Bindings are notified only after a successful lookup.
                RaisePropertyChanged("SchoolContactViewModel")
            End If
        End If
        Return SRC

    End Function

    ''' <summary>
    ''' Checks if the centre lookup item has been loaded, gets it if not
    ''' </summary>
    ''' <returns></returns>
    Private Async Function LoadCentreContact() As Task(Of ServerReplyContext)

        Dim SRC As New ServerReplyContext()
        ' This follows the same pattern as the school contact but is keyed on CentreID.
        If (Me.m_CentreContactViewModel Is Nothing AndAlso Me.CentreID.HasValue) Then

            Me.m_CentreContactViewModel = New ContactViewModel(RootViewModel, Me, True) With {
                .ID = Me.CentreID.Value
            }

            SRC = Await Me.m_CentreContactViewModel.GetLookupItemAsync()

            If Not SRC.Success Then
                DisplayErrorMessage("LoadAsync Centre Contact Lookup", SRC.ErrorContext, True, Nothing)
            Else
                RaisePropertyChanged("CentreContactViewModel")
            End If
        End If
        Return SRC

    End Function

#End Region

#Region "Protected Methods"



#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Loads the item if it has not been loaded yet
    ''' </summary>
    ''' <returns></returns>
    Public Async Function LoadItemIfRequiredAsync() As Task(Of ServerReplyContext)
        ' The item is loaded only when no model is held yet; otherwise a new reply context is
        ' returned without a server call.
        If Me.ItemModel Is Nothing Then
            Return Await Me.GetItemAsync(0)
        End If
        Return New ServerReplyContext()
    End Function


    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Dim LoadlookupSRC As ServerModelReplyContext(Of HireModel)

        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When no update is needed, the current model is kept and an empty reply is returned.
        If Not Await Me.UpdateRequiredAsync() Then
            Return New ServerReplyContext()
        End If

        ' Lookups are loaded only when this view model is not owned by a parent collection.
        If Me.ParentCollection Is Nothing Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        End If

        ' Invoke  PreGetItem method first
        Me.BeforeGetItem()

        LoadlookupSRC = Await New DataProxy.HireProxy(UseMaster, False).GetHireModelAsync(ID)
        If Not LoadlookupSRC.Success Then Return LoadlookupSRC.ToServerReplyContext

        ' A successful call that returns no model is turned into a failure carrying a not-found
        ' message with the requested ID.
        If LoadlookupSRC.Model Is Nothing Then
            LoadlookupSRC.ResultInformation = ""
            LoadlookupSRC.Success = False
            LoadlookupSRC.ErrorContext = New ErrorContext(String.Format("Hire with ID {0} not found", ID), "", "")
            Return LoadlookupSRC.ToServerReplyContext()
        End If

        Me.ItemModel = LoadlookupSRC.Model

        ' The replies from these two steps are not checked, so the returned result reflects only
        ' the hire fetch.
        Dim POSRC = Await LoadLinkedTablesAsync()
        Dim PostGetItemSRC = Await AfterGetItemAsync()

        ' The flag is cleared last so that loading the record does not count as a user edit.
        Me.Modified = False

        Return LoadlookupSRC.ToServerReplyContext
    End Function

#End Region

End Class
