' Validation that decides whether a contact, and the teacher, centre, school, debtor and
' association data attached to it, may be saved. OKToSaveAsync runs its checks one after another
' and stops at the first failure, returning a ServerReplyContext that carries the error. Most
' checks run only when their sub-view model exists, and some only when the contact's ItemModel is
' modified. A malformed post code only shows a warning and never blocks the save. When nothing
' fails, the reply from ValidateZendevioIntegrationAsync is what the caller gets.
Imports System.Net.WebRequestMethods
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports VelneNor.SDK

Partial Public Class ContactViewModel
    Implements IActivityServiceViewModel

#Region "Public Methods and Functions"


    ''' <summary>
    ''' Runs the checks in order and returns the first failing reply. If all pass, the reply from
    ''' the Zendevio integration check is returned.
    ''' </summary>
    Public Overrides Async Function OKToSaveAsync() As Task(Of ServerReplyContext)

        Dim srm As ServerReplyContext = New ServerReplyContext

        ' An individual needs a last name and an organisation needs a contact name. In Visual
        ' Basic, comparing a Nothing string to "" gives True, so a missing name fails here just
        ' like an empty one.
        If (Individual = True AndAlso LastName = "") Or (Individual = False And ContactName = "") = True Then
            srm.SetError("Validate Contact", "A Contact must have a name", "")
            Return srm
        End If

        'Allow archived users to have contact without email.
        If IsUser = True AndAlso WorkEmail = "" AndAlso Not UserViewModel.Archive Then
            ' The work email is needed only for users that are not archived. A non-user contact
            ' passes even with no work email.
            srm.SetError("Validate Contact", "A User must have a Work Email (This can be the same as the private email)", "")
            Return srm
        End If

        'Check ZendevioAccess
        If ZendevioAccessViewModel.Modified OrElse (ZendevioAccessViewModel.DisplayMode <> ZendevioAccessViewModel.DisplayModeEnum.ViewRecord AndAlso ZendevioAccessViewModel.DisplayMode <> ZendevioAccessViewModel.DisplayModeEnum.None) Then
            ' The Zendevio access editor must be unmodified and in ViewRecord or None mode. Any
            ' other mode means an edit is still open, so the save is refused.
            srm.SetError("Validate Contact", "The Zendevio Data for this contact has been changed or you are in the process of changing it.  Please complete this before saving changes to the contact", "")
            Return srm
        End If


        ' A post code that fails the format check only shows a message and does not stop the save.
        ' When the contact has no country code, the configured default country code is used.
        If PostCode.Length > 0 Then
            If Not CoreFunctions.ValidPostCode(PostCode.ToUpper, If(CountryCode = "", XperiosViewModel.CurrentConfiguration.CountryCode, CountryCode)) Then
                DisplayMessage("Validate Post Code", "Warning - The Post Code is not in an expected format")
            End If
        End If

        ' Teacher checks run only when teacher data is loaded, meaning ItemModel is present.
        If TeacherViewModel IsNot Nothing AndAlso TeacherViewModel.ItemModel IsNot Nothing Then
            If Not TeacherViewModel.DateStarted.HasValue Then
                srm.SetError("Validate Teacher", "Please specify a Start Date for this teacher", "")
                Return srm
            End If


            If TeacherViewModel.PayReference = "" Then
                srm.SetError("Validate Teacher", "Please specify an unique Pay Reference for this Teacher", "")
                Return srm
            End If

            ' Looks up existing teachers that already use this pay reference.
            Dim TR = Await New TeacherProxy().GetTeacherModelListByPayReferenceAsync(TeacherViewModel.PayReference, 0)

            If Not TR.Success Then
                srm.SetError("Validate Teacher", TR, "")
                Return srm
            Else
                ' Only the first match is compared. For example, if reference "P1" returns teacher
                ' 7 and this teacher is 7, the check passes; if this teacher is 9, it fails.
                If TR.ModelList.Count > 0 Then
                    If TR.ModelList(0).TeacherID <> TeacherViewModel.TeacherID Then
                        srm.SetError("Validate Teacher", "Please specify an unique Pay Reference for this Teacher.  The Pay Reference given is already to another Teacher", "")
                        Return srm
                    End If
                End If
            End If
        End If

        If TeacherViewModel IsNot Nothing AndAlso TeacherViewModel.TeacherContractViewModelCollection IsNot Nothing Then
            ' srm is replaced by the contract validation reply. When that reply succeeds, the
            ' later checks keep using that same object.
            srm = Await TeacherViewModel.ValidateContractsAsync
            If Not srm.Success Then
                Return srm
            End If
        End If

        If CentreViewModel IsNot Nothing AndAlso CentreViewModel.ProspectusItemViewModelCollection IsNot Nothing Then
            ' For centres, only prospectus items that are added or modified are checked.
            For Each PIVM In CentreViewModel.ProspectusItemViewModelCollection.VmList.Where(Function(x) x.ItemModel IsNot Nothing AndAlso x.ItemModel.IsAddedOrModified)
                If PIVM.Activity_RequiresSubjects AndAlso PIVM.ProspectusItemSubjectViewModelCollection.VmFilteredList.Count = 0 Then
                    srm.SetError(XperiosLanguage.GetLanguageString("Error", "Error"), XperiosLanguage.GetLanguageString("ProspectusSubjectError", "Must have at least one subject selected if you have selected 'Requires Subjects"), "")
                    Return srm
                End If
            Next
        End If

        If SchoolViewModel IsNot Nothing AndAlso SchoolViewModel.ProspectusItemViewModelCollection IsNot Nothing Then
            ' For schools, every prospectus item with a model is checked, whether or not it
            ' changed. Each item's own OKToSaveAsync must also succeed.
            For Each PIVM In SchoolViewModel.ProspectusItemViewModelCollection.VmList.Where(Function(x) x.ItemModel IsNot Nothing)
                If PIVM.Activity_RequiresSubjects AndAlso PIVM.ProspectusItemSubjectViewModelCollection.VmFilteredList.Count = 0 Then
                    srm.SetError(XperiosLanguage.GetLanguageString("Error", "Error"), XperiosLanguage.GetLanguageString("ProspectusSubjectError", "Must have at least one subject selected if you have selected 'Requires Subjects"), "")
                    Return srm
                End If
                srm = Await PIVM.OKToSaveAsync
                If Not srm.Success Then
                    Return srm
                End If
            Next
        End If

        ' Quick validation on the subsidy fields
        If SchoolViewModel IsNot Nothing AndAlso SchoolViewModel.SubsidyViewModelCollection IsNot Nothing AndAlso ItemModel.IsModified Then
            ' Subsidies are checked only when the contact itself is modified, and only those in
            ' the filtered list. Each one needs both the short and the full description.
            For Each s In SchoolViewModel.SubsidyViewModelCollection.VmFilteredList

                If s.SubsidyDsc = "" OrElse s.SubsidyFullDsc = "" Then
                    srm.SetError(XperiosLanguage.GetLanguageString("ValidateSubsidy", "ValidateAsync Subsidy"), XperiosLanguage.GetLanguageString("SubsidyValidationQuestion", "Subsidies Dsc & FullDsc cannot be empty. Please complete these before saving."), "")
                    Return srm
                End If

            Next
        End If

        'Check more than one PrimaryContact check
        If ContactAssociationViewModelCollection IsNot Nothing AndAlso ContactAssociationViewModelCollection.VmFilteredList.Count > 0 AndAlso ItemModel.IsModified AndAlso ContactAssociationViewModelCollection.ContactAssociationType = ContactAssociationViewModelCollection.ContactAssociationTypeEnum.Parent Then
            ' Check to see if there are more than one Primary Contact
            Dim pc = Aggregate x As ContactAssociationViewModel In ContactAssociationViewModelCollection.VmFilteredList
                      Where x.IsPrimaryContact
                      Into Count()
            ' This applies only to parent associations. Zero or one primary contact passes, while
            ' two or more fail; for example, two rows with IsPrimaryContact set give a count of 2,
            ' which is an error.
            If pc > 1 Then
                srm.SetError(XperiosLanguage.GetLanguageString("ValidateAssociations", "ValidateAsync Associations"), XperiosLanguage.GetLanguageString("AssociationValidationQuestion", "There cannot be more than one Primary Contact."), "")
                Return srm
            End If
        End If

        If DebtorViewModel IsNot Nothing Then
            ' Any unallocated ledger amount that is not zero, positive or negative, blocks the
            ' save.
            If DebtorViewModel.ContactLedgerViewModelCollection.UnallocatedAmount <> 0 Then
                srm.SetError("Validate Debtor", "You have unallocate Ledger transactions. Please ensure all Adjustments and Receipts are allocated to invoices before saving", "")
                Return srm
            End If
        End If

        'Zendevio integration
        Dim smrZendevio = Await Me.ValidateZendevioIntegrationAsync
        ' The result of all earlier passing checks is dropped, so the caller receives only the
        ' Zendevio reply.
        Return smrZendevio

    End Function


#End Region


    ''' <summary>
    ''' A contact that is linked to Zendevio (messaging, groups, directory) is reached there by its
    ''' email address, so a linked contact cannot be saved without one.
    ''' </summary>
    Private Async Function ValidateZendevioIntegrationAsync() As Task(Of ServerReplyContext)
        Dim srm As New ServerReplyContext
        ' This checks Email, not WorkEmail. A blank or whitespace-only address counts as missing,
        ' but only for contacts that have a Zendevio contact ID.
        If ZendevioContactID.HasValue AndAlso String.IsNullOrWhiteSpace(Email) Then
            srm.SetError(XperiosLanguage.GetLanguageString("ValidateZendevio", "Validate Zendevio"), XperiosLanguage.GetLanguageString("ZendevioEmailQuestion", "This contact is linked to Zendevio and needs an email address."), "")
        End If
        ' Task.FromResult returns a task that is already complete, so the await here returns srm
        ' at once.
        Return Await Task.FromResult(srm)
    End Function

End Class
