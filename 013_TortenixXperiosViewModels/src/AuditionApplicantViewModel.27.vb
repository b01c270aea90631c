' Saves an audition applicant through a data proxy, with before and after hooks around the save,
' and keeps lower-key lookup view models in step with the applicant's key fields. The save runs in
' a fixed order: before-hook, proxy update, after-hook. It stops at the first failed reply, and
' only after all three succeed does it clear the modified flag and refresh lookups. The Booker
' contact lookup is cached and fetched again only when its ID no longer matches Booker.
#Region " VB Options "

Option Strict On
Option Explicit On
Option Infer Off

#End Region


Imports Tortenix.Core
Imports Tortenix.Core.BaseModelInterfaces
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels.AuditionTimeSlotViewModel
Imports Tortenix.Xperios.ViewModels.ContactViewModel
Imports Tortenix.Xperios.ViewModels.DebtorViewModel
Imports Tortenix.Xperios.ViewModels.DocumentTemplateViewModel
Imports Tortenix.Xperios.ViewModels.InvoiceViewModel

Partial Public Class AuditionApplicantViewModel


#Region " AuditionApplicantBase Overrides "

    Public Async Function UpdateUserCodeAsync() As Task(Of ServerReplyContext)

        ' Each step returns the failing reply at once, so a failed hook or update leaves Modified
        ' set and the lookups untouched.
        Dim Reply As ServerReplyContext = Await Me.BeforeUpdateUserCodeAsync()
        If Reply.Success = False Then Return Reply

        Dim ClientProxy As New AuditionApplicantProxy(Me.UseMaster, False)
        Reply = Await ClientProxy.UpdateAuditionApplicantModelAsync(Me.ItemModel)
        If Reply.Success = False Then Return Reply

        Reply = Await Me.AfterUpdateUserCodeAsync()
        If Reply.Success = False Then Return Reply

        Me.Modified = False

        ' Reuses the same proxy to refresh lookups. This outcome does not change the returned
        ' reply, which is the after-hook's.
        Await Me.UpdateLKDataAsync(ClientProxy)

        Return Reply

    End Function


#End Region 'AuditionApplicantBase Overrides


#Region " AuditionApplicantBase Partial Methods "


#End Region 'AuditionApplicantBase Partial Methods


#Region " LKDataLoadable Overrides "

    Public Async Function LoadLookupsForEditModeAsync() As Task(Of Boolean)

        Await MyBase.LoadLookupsAsync()

        ' Always returns True once the base load completes.
        Me.LookupsLoaded = True

        Return True

    End Function

#End Region 'LKDataLoadable Overrides




#Region " LK - Booker_ContactLK : LowerKeyContact "

    Protected Overridable Async Function EnsureBooker_ContactLKLoadedAsync() As Task
        ' Skips the server call when the cached lookup already matches Booker, so repeated calls
        ' with an unchanged key do no work.
        If Me.m_Booker_ContactLK Is Nothing OrElse Me.m_Booker_ContactLK.ID <> Me.Booker Then
            Dim ClientProxy As New Tortenix.Xperios.DataProxy.ContactProxy(Me.UseMaster, False)
            Dim ReplyModel As ServerLKModelReplyContext(Of LKContactModel) = Await ClientProxy.ContactLookupItemAsync(CType(Me.Booker, Guid))
            If Not ReplyModel.Success Then
                ' On failure the old cached lookup is kept, so it may still hold a previous
                ' Booker's contact.
                DisplayErrorMessage("Lookup Contact", ReplyModel.ErrorContext, Nothing)
            Else
                Me.m_Booker_ContactLK = New LKContactViewModel() With {.LKContactModel = ReplyModel.Model}
                ' Both the lookup and the display name derived from it are raised, so bound views
                ' refresh together.
                Me.RaisePropertyChanged("Booker_ContactLK")
                Me.RaisePropertyChanged("Booker_DisplayName")
                Me.LookupPopulated("Booker_ContactLK")
            End If
        End If

    End Function

#End Region ' LKSource - Contact: LowerKeyContact


#Region " LK - Debtor_DebtorLK : LowerKeyDebtor "

    Protected Overridable Async Function LoadDebtor_DebtorLKAsync() As Task
        Await Me.EnsureDebtor_DebtorLKLoadedAsync()
    End Function

#End Region ' LKSource - Debtor: LowerKeyDebtor


#Region " LK - InvoiceTransID_DLInvoiceLK : LowerKeyInvoice "

    Protected Overridable Async Function LoadInvoiceTransID_DLInvoiceLKAsync() As Task
        Await Me.EnsureInvoiceTransID_DLInvoiceLKLoadedAsync()
    End Function

#End Region ' LKSource - Invoice: LowerKeyInvoice


#Region " LK - PupilID_PupilLK : LowerKeyPupil "

    Protected Overridable Async Function LoadPupilID_PupilLKAsync() As Task
        Await Me.EnsurePupilID_PupilLKLoadedAsync()
    End Function

#End Region ' LKSource - Pupil: LowerKeyPupil


End Class
