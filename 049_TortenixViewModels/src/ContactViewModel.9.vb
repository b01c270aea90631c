' Handles the contact record card: loading the contact tag lookup on demand, setting up per-record
' state, and expanding the associations card. InitialiseViewModel starts building category view
' models in the background, so they may finish after it returns. RecordExpanded marks the card
' expanded, then replaces and reloads the contact's activities, returning any failure as a reply
' instead of throwing.
Imports Tortenix.DataProxy
Imports System.ComponentModel.DataAnnotations
Imports System.Net.Mail
Imports Tortenix.Core
Imports Tortenix.Models
Imports Zendevio.ViewModels.ClassHelper


Partial Public Class ContactViewModel

  Inherits RecordCardBaseViewModel(Of ContactModel)

#Region " List Lookups"


  ' '  ListLookup
  'ContactTag = 0
  Public Async Function LoadListLookups(
      ByVal ListLookup As vmContactListLookupEnum
                               ) As Task

    Dim listName As vmContactListLookupEnum = ListLookup
    Select Case listName
      Case vmContactListLookupEnum.ContactTag
        ' The lookup is fetched only while ContactTagLK is Nothing, so later calls reuse the
        ' cached list.
        If Me.ContactTagLK Is Nothing Then
          Dim ContactTagProxy As New ContactTagProxy
          Dim ReplyContext = Await ContactTagProxy.ContactTagLookupAsync("", False)

          ' On failure the list stays Nothing, so the next call tries the fetch again.
          If Not ReplyContext.Success Then
            DisplayErrorMessage("Error Loading ContactTag Lookup", ReplyContext.ErrorContext.ToString)
            Exit Function
          End If

          Me.ContactTagLK = New List(Of LKContactTagViewModel)
          For Each item In ReplyContext.ModelList
            Me.ContactTagLK.Add(New LKContactTagViewModel With {.LKContactTagModel = item})
          Next

          ' Raised once, after the list is fully filled, so bindings see the complete list.
          RaisePropertyChanged("ContactTagLK")
        End If

    End Select

  End Function

#End Region

  Public Overrides Sub InitialiseViewModel()

    Me.IsPerson = Me.Individual
    Me.ContactCategoryLoaded = 0

    Me.ZendevioAccessViewModel = New ZendevioAccessViewModel With {.ContactViewModel = Me}

    ' The task is not awaited, so exceptions from it never reach this caller.
    Task.Run(Async Function()
               Await CreateContactCategoryTypeViewModels()
             End Function)

  End Sub

  ''' <summary>
  ''' Whether the Contact Associations card is shown expanded.
  ''' </summary>
  Public Property ContactAssociations_Expanded As Boolean
    Get
      Return m_ContactAssociations_Expanded
    End Get
    Set(value As Boolean)
      If ChangePropertyValue(m_ContactAssociations_Expanded, value) Then RaisePropertyChanged(NameOf(ContactAssociations_Expanded))
    End Set
  End Property

  ''' <summary>
  ''' Expands the Contact Associations card and loads the activities for the selected Contact
  ''' </summary>
  ''' <param name="InternetConnection">Unused</param>
  Public Overrides Async Function RecordExpanded(InternetConnection As Boolean) As Task(Of ServerReplyContext)

    Try

      Me.ContactAssociations_Expanded = True

      ' A new collection is created on each expansion, discarding any activities loaded before.
      Me.Activity_SelectByContactIDViewModelCollection = New Activity_SelectByContactIDViewModelCollection
      Dim ReplyContext = Await Me.Activity_SelectByContactIDViewModelCollection.SelectLookupActivityAsync(Me.Id, Guid.Empty)

      Return ReplyContext.ToServerReplyContext()

    Catch ex As Exception
      Dim ErrorReply As New ServerReplyContext
      ErrorReply.SetError("Record Expanded", ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
      Return ErrorReply
    End Try

  End Function


End Class
