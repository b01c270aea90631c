' Loads lookup data for an audition applicant view model: a contact tag list, plus one lookup item
' each for the pupil, debtor, booker and invoice IDs. Each Ensure method calls its proxy only when
' its cached item is missing or its ID no longer matches the current key. On success it writes the
' backing field directly, raises change notifications for the lookup and its display name, and
' then calls LookupPopulated. On failure it reports through DisplayErrorMessage and leaves the
' cache unchanged, so a later call tries again.
Imports Tortenix.Core
Imports Tortenix.Core.Models
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Zendevio.DataProxy
Imports Zendevio.Models
Imports Zendevio.ViewModels

Partial Public Class AuditionApplicantViewModel
  Inherits PupilActivityViewModel

#Region "Lookups"

#Region "LoadListLookups"

  ''' <summary>
  ''' Only the ContactTag value does any work. Other enum values return without loading
  ''' anything.
  ''' </summary>
  Public Async Function LoadListLookups(ByVal ListLookup As vmAuditionApplicantListLookupEnum) As Task

    Select Case ListLookup

      Case vmAuditionApplicantListLookupEnum.ContactTag
        ' The list loads once per instance and is never refreshed while it is set; a failed load
        ' leaves it Nothing, so the next call retries.
        If Me.ContactTagLK Is Nothing Then
          Dim proxy As New ContactTagProxy
          Dim reply As ServerLKModelListReplyContext(Of LKContactTagModel) = Await proxy.ContactTagLookupAsync("", False)
          If reply.Success = False Then
            DisplayErrorMessage("Error Loading ContactTag Lookup", reply.ErrorContext.ToString)
          Else
            Me.ContactTagLK = New List(Of LKContactTagViewModel)
            For Each model As LKContactTagModel In reply.ModelList
              Me.ContactTagLK.Add(New LKContactTagViewModel With {.LKContactTagModel = model})
            Next
            ' The notification is raised only after every model has been wrapped, so bound views
            ' read the complete list.
            RaisePropertyChanged("ContactTagLK")
          End If
        End If

    End Select

  End Function

#End Region

#Region "EnsureLookup"

  Public Async Function EnsurePupilID_PupilLKLoaded() As Task

    ' For example, a cached pupil with ID 5 while PupilID is now 7 triggers a reload, but when
    ' both are 7 the method returns without a server call.
    If Me.m_PupilID_PupilLK Is Nothing OrElse Me.m_PupilID_PupilLK.ID <> Me.PupilID Then

      Dim proxy As New PupilProxy
      Dim reply As ServerLKModelReplyContext(Of LKPupilModel) = Await proxy.PupilLookupItemAsync(Me.PupilID, False)
      If reply.Success Then
        ' avoids going through validation
        Me.m_PupilID_PupilLK = New LKPupilViewModel With {.LKPupilModel = reply.Model}
        ' Both the lookup and its display name are notified because the field was set directly,
        ' bypassing the property setter.
        RaisePropertyChanged("PupilID_PupilLK")
        RaisePropertyChanged("PupilID_DisplayName")

        LookupPopulated("PupilID_PupilLK")
      Else
        DisplayErrorMessage("Lookup Pupil", reply.ErrorContext, Nothing)
      End If

    End If

  End Function

  Public Async Function EnsureDebtor_DebtorLKLoaded() As Task

    If Me.m_Debtor_DebtorLK Is Nothing OrElse Me.m_Debtor_DebtorLK.ID <> Me.Debtor Then

      Dim proxy As New DebtorProxy
      Dim reply As ServerLKModelReplyContext(Of LKDebtorModel) = Await proxy.DebtorLookupItemAsync(Me.Debtor, False)
      If reply.Success Then
        ' avoids going through validation
        Me.m_Debtor_DebtorLK = New LKDebtorViewModel With {.LKDebtorModel = reply.Model}
        RaisePropertyChanged("Debtor_DebtorLK")
        RaisePropertyChanged("Debtor_DisplayName")

        LookupPopulated("Debtor_DebtorLK")
      Else
        DisplayErrorMessage("Lookup Debtor", reply.ErrorContext, Nothing)
      End If

    End If

  End Function

  Public Async Function EnsureBooker_ContactLKLoaded() As Task

    If Me.m_Booker_ContactLK Is Nothing OrElse Me.m_Booker_ContactLK.ID <> Me.Booker Then

      Dim proxy As New ContactProxy
      Dim reply As ServerLKModelReplyContext(Of LKContactModel) = Await proxy.ContactLookupItemAsync(Me.Booker, False)
      If reply.Success Then
        ' avoids going through validation
        Me.m_Booker_ContactLK = New LKContactViewModel With {.LKContactModel = reply.Model}
        RaisePropertyChanged("Booker_ContactLK")
        RaisePropertyChanged("Booker_DisplayName")

        LookupPopulated("Booker_ContactLK")
      Else
        DisplayErrorMessage("Lookup Contact", reply.ErrorContext, Nothing)
      End If

    End If

  End Function

  Public Async Function EnsureInvoiceTransID_DLInvoiceLKLoaded() As Task

    ' When InvoiceTransID is Nothing, the lifted comparison yields Nothing, which If treats as
    ' False, so an existing cached invoice is kept.
    If Me.m_InvoiceTransID_DLInvoiceLK Is Nothing OrElse Me.m_InvoiceTransID_DLInvoiceLK.ID <> Me.InvoiceTransID Then

      Dim proxy As New DLInvoiceProxy
      ' When the cache is empty, InvoiceTransID must have a value, because .Value throws
      ' InvalidOperationException on Nothing.
      Dim reply As ServerLKModelReplyContext(Of LKDLInvoiceModel) = Await proxy.DLInvoiceLookupItemAsync(Me.InvoiceTransID.Value, False)
      If reply.Success Then
        ' avoids going through validation
        Me.m_InvoiceTransID_DLInvoiceLK = New LKDLInvoiceViewModel With {.LKDLInvoiceModel = reply.Model}
        RaisePropertyChanged("InvoiceTransID_DLInvoiceLK")
        RaisePropertyChanged("InvoiceTransID_DisplayName")

        LookupPopulated("InvoiceTransID_DLInvoiceLK")
      Else
        DisplayErrorMessage("Lookup DLInvoice", reply.ErrorContext, Nothing)
      End If

    End If

  End Function

#End Region

#End Region

End Class
