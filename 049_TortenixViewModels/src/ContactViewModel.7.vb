' Backs a contact record card: it exposes toolbar visibility flags, fills a contact association
' from a chosen contact lookup, reads the contact's notes on demand, and loads the contact record
' or its lookup item through ContactProxy. Choosing a contact for either side of an association
' writes the chosen ID and name into the association's lookup model, raises change notifications,
' shows the edit detail and refreshes the toolbar. Loading by ID stores the ID and defers to the
' parameterless GetItem, which loads lookups, calls BeforeGetItem, fetches the model, loads linked
' tables and calls AfterGetItem, in that order.
Imports Tortenix.Models
Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Core.Framework


Partial Public Class ContactViewModel


  Inherits RecordCardBaseViewModel(Of ContactModel)

#Region "Tool Bar"


    ''' <summary>
    ''' Each toolbar property passes its own tool key to ShowToolBarTool and returns that nullable
    ''' result unchanged.
    ''' </summary>
    Private ReadOnly Property MakeCentreToolBar() As Boolean?
        Get
            Return ShowToolBarTool("MakeCentre")
        End Get
    End Property


    Private ReadOnly Property AssociateContactModeToolBar() As Boolean?
        Get
            Return ShowToolBarTool("AssociateContact")
        End Get
    End Property

    Private ReadOnly Property ReturnToEditModeToolBar() As Boolean?
        Get
            Return ShowToolBarTool("ReturnToEdit")
        End Get
    End Property

    Private ReadOnly Property AddAssociationToolBar() As Boolean?
        Get
            Return ShowToolBarTool("AddAssociation")
        End Get
    End Property

    Private ReadOnly Property DeleteAssociationToolBar() As Boolean?
        Get
            Return ShowToolBarTool("DeleteAssociation")
        End Get
    End Property

#End Region

#Region "Methods"

  ''' <summary>
  ''' Fills the parent side of the association (ContactID and ContactName) and clears
  ''' IsChildDisplay. The FullName notification lets bound views re-read the displayed name.
  ''' </summary>
  Private Sub PupilSelected(ByVal LKContactViewModel As LKContactViewModel)
    Me.ContactAssociationViewModel.ContactID = LKContactViewModel.ID
    Me.ContactAssociationViewModel.LKContactAssociationViewModel.LKContactAssociationModel.ContactID = LKContactViewModel.ID
    Me.ContactAssociationViewModel.LKContactAssociationViewModel.LKContactAssociationModel.ContactName = LKContactViewModel.ContactName
    Me.ContactAssociationViewModel.LKContactAssociationViewModel.IsChildDisplay = False
    Me.ContactAssociationViewModel.RaisePropertyChanged("LKContactAssociationViewModel")
    Me.ContactAssociationViewModel.RaisePropertyChanged("FullName")

    Me.ContactAssociationViewModel.EditDetailVisible = True
    RefreshToolBar()
  End Sub


  ''' <summary>
  ''' Mirrors PupilSelected for the child side, but copies title, first and last name separately and
  ''' sets IsChildDisplay so the child's name is shown.
  ''' </summary>
  Private Sub ChildSelected(ByVal LKContactViewModel As LKContactViewModel)
    Me.ContactAssociationViewModel.ChildContactID = LKContactViewModel.ID
    Me.ContactAssociationViewModel.LKContactAssociationViewModel.LKContactAssociationModel.ChildContactID = LKContactViewModel.ID
    Me.ContactAssociationViewModel.LKContactAssociationViewModel.LKContactAssociationModel.Title = LKContactViewModel.Title
    Me.ContactAssociationViewModel.LKContactAssociationViewModel.LKContactAssociationModel.FirstName = LKContactViewModel.FirstName
    Me.ContactAssociationViewModel.LKContactAssociationViewModel.LKContactAssociationModel.LastName = LKContactViewModel.LastName
    Me.ContactAssociationViewModel.LKContactAssociationViewModel.IsChildDisplay = True
    Me.ContactAssociationViewModel.RaisePropertyChanged("LKContactAssociationViewModel")
    Me.ContactAssociationViewModel.RaisePropertyChanged("FullName")

    Me.ContactAssociationViewModel.EditDetailVisible = True
    RefreshToolBar()
  End Sub


  ''' <summary>
  ''' Re-evaluates the toolbar flags whenever the data object collection changes.
  ''' </summary>
  Private Sub DataObjectCollectionChanged()
    RefreshToolBar()
  End Sub


    ''' <summary>
    ''' Async Sub, so callers cannot await it. Notes_Reading is set before the server call and
    ''' cleared afterwards, which marks a read in progress.
    ''' </summary>
    Private Async Sub ReadNotes()

        ItemModel.Notes_Reading = True

        Dim PDPP As New ContactProxy
        Dim PSR As Tortenix.Xperios.Core.ServerObjectReplyContext(Of String) = Await PDPP.GetContactNotesAsync(ContactID, False)
        ' On success, Notes_Read records that notes have been fetched, and the notes are stored on
        ' the model. On failure, only an error message is shown and the model's notes are left
        ' unchanged.
        If PSR.Success Then
            ItemModel.Notes_Read = True
            ItemModel.Notes = PSR.ReplyObject
            RaisePropertyChanged("Notes")
            RaisePropertyChanged("Notes_Visible")
            PropertyModified("Notes", "", False)
        Else
            DisplayErrorMessage("Get Contact Notes", PSR.ErrorContext, Nothing)
        End If


        ItemModel.Notes_Reading = False
    End Sub

#End Region


#Region "Data"

  ''' <summary>
  ''' Storing the ID first matters because the parameterless overload reads Me.ID both for the fetch
  ''' and for the not-found message.
  ''' </summary>
  Public Overrides Async Function GetItem(ByVal ID As System.Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
    Me.ID = ID
    Return Await GetItem(IncludeDependantsMask)
  End Function

  Public Overrides Async Function GetItem(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
    Me.IncludeDependantsMask = IncludeDependantsMask
    ' When no update is required, an empty ServerReplyContext is returned without calling the
    ' server or touching ItemModel.
    If UpdateRequired() Then

      LookupsLoaded = Await LoadLookups()

            ' Call the base method...
            BeforeGetItem()

            'Call the data proxy method...
            Dim PDPP As New ContactProxy
            Dim PSR As Tortenix.Xperios.Core.ServerModelReplyContext(Of ContactModel) = Await PDPP.GetContactAsync(ID, False)
            If PSR.Success Then


                ' A successful reply that carries no model is turned into a failure with a
                ' not-found error, so callers never receive Success with a null ItemModel.
                If PSR.Model Is Nothing Then
                    PSR.ResultInformation = ""
                    PSR.Success = False
                    PSR.ErrorContext = New ErrorContext(String.Format("Contact with ID {0} not found", Me.ID), "", "")
                    Return PSR.ToServerReplyContext()
                End If

                ItemModel = PSR.Model

                LoadLinkedTables()

                'Call the base class method to deal with linked tables
                AfterGetItem()

                RaisePropertyChanged("")
            ' Cleared after loading so that freshly fetched data does not count as a user edit.
            Modified = False
            End If

        Return PSR.ToServerReplyContext()
    Else
      Return New ServerReplyContext
    End If

  End Function

  ''' <summary>
  ''' Fetches the lookup item only once; while LKViewModel is already set, an empty reply is
  ''' returned instead. The Using block disposes the proxy after the call.
  ''' </summary>
  Public Overrides Async Function GetLookupItem() As System.Threading.Tasks.Task(Of ServerReplyContext)
    If LKViewModel Is Nothing Then
      Using PDPP As New ContactProxy
        Dim PSRL As ServerLKModelReplyContext(Of Models.LKContactModel) = Await PDPP.ContactLookupItemAsync(ID, False)
        If PSRL.Success Then
          LKViewModel = New LKContactViewModel With {.LKContactModel = PSRL.Model}
          Await LoadLookups()
        End If
        ' The proxy's reply is returned whether or not it succeeded, so the caller sees any lookup
        ' error.
        Return PSRL
      End Using
    Else
      Return New ServerReplyContext
    End If
  End Function


#End Region

End Class
