Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Partial Public Class ContactAssociationViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' Load the lookups used in this ViewModel for Detail and List
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>
    Async Overrides Function LoadLookups() As System.Threading.Tasks.Task(Of Boolean)
        If Me.LookupsLoaded = True Then Return True
        Try
            ' The flag is set before the first await, so a call made while loading is still
            ' running returns True at once, before the lists are filled. It stays True if a proxy
            ' call throws, so later calls will not retry.
            Me.LookupsLoaded = True

            'JobRole List
            Dim m_JobRoleProxy As New JobRoleProxy
            ' ConfigureAwait(False) lets the rest of this method, including the property-change
            ' notifications below, resume on a thread-pool thread rather than the caller's
            ' context.
            Dim m_JobRoleReply As ServerLKModelListReplyContext(Of LKJobRoleModel) =
                Await m_JobRoleProxy.JobRoleLookupAsync("", False).ConfigureAwait(False)

            'Load JobRoles
            Dim m_JobRoleModels As New List(Of LKJobRoleViewModel)
            If m_JobRoleReply.Success Then
                For Each my_model In m_JobRoleReply.ModelList
                    Dim m_JobRoleViewModel As New LKJobRoleViewModel
                    m_JobRoleViewModel.LKJobRoleModel = my_model
                    m_JobRoleModels.Add(m_JobRoleViewModel)
                Next 'for each in Me.ModelList

                Me.JobRoleLK = m_JobRoleModels
            Else
                ' A failed reply leaves an empty list rather than Nothing, and no error is shown
                ' to the user.
                Me.JobRoleLK = New List(Of LKJobRoleViewModel)
            End If 'm_JobRoleReply.Success

            'Raise the available items changed
            Me.RaisePropertyChanged("AvailableJobRoleLK") 'Raise Collection Changed.
            Me.RaisePropertyChanged("JobRole_DisplayName")
            Me.RaisePropertyChanged("JobRole_DisplayName")


            'Persona List
            Dim m_PersonaProxy As New PersonaProxy
            Dim m_PersonaReply As ServerLKModelListReplyContext(Of LKPersonaModel) =
                Await m_PersonaProxy.PersonaLookupAsync("", False).ConfigureAwait(False)

            'Load Personas
            Dim m_PersonaModels As New List(Of LKPersonaViewModel)
            If m_PersonaReply.Success Then
                For Each my_model In m_PersonaReply.ModelList
                    Dim m_PersonaViewModel As New LKPersonaViewModel
                    m_PersonaViewModel.LKPersonaModel = my_model
                    m_PersonaModels.Add(m_PersonaViewModel)
                Next 'for each in Me.ModelList

                Me.PersonaLK = m_PersonaModels
            Else
                Me.PersonaLK = New List(Of LKPersonaViewModel)
            End If 'm_PersonaReply.Success

            'Raise the available items changed
            Me.RaisePropertyChanged("AvailablePersonaLK") 'Raise Collection Changed.
            Me.RaisePropertyChanged("Persona_DisplayName")
            Me.RaisePropertyChanged("Persona_DisplayName")


        Catch ex As Exception
            ' Throw without an argument rethrows the exception with its original stack trace.
            Throw
        End Try

        Return True

    End Function

#Region " ListLookup Methods "

    ''' <summary>
    ''' Only ContactTag is handled; any other value matches no Case and the call does nothing.
    ''' </summary>
    Public Enum vmContactAssociationListLookupEnum
        ContactTag = 0
    End Enum

    ''' <summary>
    ''' Load the lookups Specific to the Lists used in this ViewModel for List
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>
    Public Async Function LoadListLookups(ByVal ListLookup As vmContactAssociationListLookupEnum) As System.Threading.Tasks.Task
        Try
            'Which List do we need to check the lookups for.
            Select Case ListLookup
                ' Nothing marks the list as not loaded yet. A failed reply exits before the list
                ' is assigned, so the next call tries again.
                Case vmContactAssociationListLookupEnum.ContactTag
                    'Before the lookup is checked, take a peek at the datamodel to see if it is already populated
                    If Me.ContactTagLK IsNot Nothing Then Exit Function

                    Dim this_proxy As New ContactTagProxy
                    Dim this_reply As ServerLKModelListReplyContext(Of LKContactTagModel) =
                        Await this_proxy.ContactTagLookupAsync("", False)
                    If Not this_reply.Success Then
                        BaseViewModel.DisplayErrorMessage("Error Loading ContactTag Lookup", this_reply.ErrorContext.ToString)
                        Exit Function
                    End If 'Not this_reply.Success
                    'If We get Here, Then the Lookup was a Success.

                    'Set a temp variable to hold the converted list
                    Me.ContactTagLK = New List(Of LKContactTagViewModel)
                    For Each ContactTag_model In this_reply.ModelList
                        Dim this_viewmodel As New LKContactTagViewModel
                        this_viewmodel.LKContactTagModel = ContactTag_model
                        Me.ContactTagLK.Add(this_viewmodel)
                    Next

                    ' Raised only after the loop, so bindings read the complete list.
                    Me.RaisePropertyChanged("ContactTagLK")

            End Select 'ListLookup

        Catch ex As Exception
            Throw
        End Try

    End Function

#End Region 'List Lookups

    ''' <summary>
    ''' Loads the Single lookups in the partial class (User Created) (1 of 3)
    ''' </summary>
    ''' <remarks></remarks>
    <System.Diagnostics.DebuggerStepThrough()>
    Async Function EnsureContactID_ContactLKLoaded() As Task
        ' Reload only when nothing is cached or the cached contact has a different ID. On failure
        ' the old model is kept, and its ID still differs, so the next call retries.
        Try
            'Check to see if we need to load the selected model
            If Me.m_ContactID_ContactLK Is Nothing OrElse
              Me.m_ContactID_ContactLK.ID <> Me.ContactID Then

                Dim m_ContactProxy As New ContactProxy
                Dim m_ContactReply As ServerLKModelReplyContext(Of LKContactModel) =
                  Await m_ContactProxy.ContactLookupItemAsync(Me.ContactID, False)
                If Not m_ContactReply.Success Then
                    BaseViewModel.DisplayErrorMessage("Lookup Contact", m_ContactReply.ErrorContext, Nothing)
                    Exit Function
                End If 'Not m_ContactReply.Success

                'Set the ViewModel Here
                Me.m_ContactID_ContactLK = New LKContactViewModel
                ' The backing field is set directly, so the change notifications are raised by
                ' hand below.
                Me.m_ContactID_ContactLK.LKContactModel = m_ContactReply.Model
                Me.RaisePropertyChanged("ContactID_ContactLK")
                Me.RaisePropertyChanged("ContactID_DisplayName")

                'Raise that the selected item was populated
                Me.LookupPopulated("ContactID_ContactLK")

            End If

        Catch ex As Exception
            Throw
        End Try
    End Function

    <System.Diagnostics.DebuggerStepThrough()>
    Async Function EnsureContactID_ContactLKLoadedAsync() As Task
        Await Me.EnsureContactID_ContactLKLoaded()
    End Function
    ''' <summary>
    ''' Loads the Single lookups in the partial class (User Created) (1 of 3)
    ''' </summary>
    ''' <remarks></remarks>
    <System.Diagnostics.DebuggerStepThrough()>
    Async Function EnsureChildContactID_ContactLKLoaded() As Task
        ' Same rule as for ContactID: reload on a missing or stale cache, and retry after a failed
        ' lookup.
        Try
            'Check to see if we need to load the selected model
            If Me.m_ChildContactID_ContactLK Is Nothing OrElse
              Me.m_ChildContactID_ContactLK.ID <> Me.ChildContactID Then

                Dim m_ContactProxy As New ContactProxy
                Dim m_ContactReply As ServerLKModelReplyContext(Of LKContactModel) =
                  Await m_ContactProxy.ContactLookupItemAsync(Me.ChildContactID, False)
                If Not m_ContactReply.Success Then
                    BaseViewModel.DisplayErrorMessage("Lookup Contact", m_ContactReply.ErrorContext, Nothing)
                    Exit Function
                End If 'Not m_ContactReply.Success

                'Set the ViewModel Here
                Me.m_ChildContactID_ContactLK = New LKContactViewModel
                Me.m_ChildContactID_ContactLK.LKContactModel = m_ContactReply.Model
                Me.RaisePropertyChanged("ChildContactID_ContactLK")
                Me.RaisePropertyChanged("ChildContactID_DisplayName")

                'Raise that the selected item was populated
                Me.LookupPopulated("ChildContactID_ContactLK")

            End If

        Catch ex As Exception
            Throw
        End Try
    End Function

    <System.Diagnostics.DebuggerStepThrough()>
    Async Function EnsureChildContactID_ContactLKLoadedAsync() As Task
        Await Me.EnsureChildContactID_ContactLKLoaded()
    End Function

End Class 'ContactAssociationViewModel
