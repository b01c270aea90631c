' Handles two ledger actions on a contact's ledger list: re-running the price calculation behind
' an invoice line, and preparing a bad-debt write-off entry. AllocateSelectedAsync walks the list
' and takes the first entry whose source type ID is 35 or 28 and whose parent invoice is in the
' same collection. It passes that entry to the tuition or the group-member preparer. Each preparer
' finds the applicant or group member, locally or by a server lookup, loads its lookups, stamps
' the invoice's academic year on it and opens a DLInvoiceRecalculateViewModel in the container's
' fly-in panel. Tuition lines with SourceType 5 are instead recharged in place from the original
' subsidised invoice line, with no panel. Saving or cancelling happens later through the
' SaveAction and CloseAction handlers; failures are shown with DisplayErrorMessage and returned as
' the reply.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports SkiaSharp
Imports System.Net.Http
Imports System.Linq.Dynamic.Core
Imports System.Xml.Serialization
Imports System.Web
Imports Azure.Storage.Blobs
Imports HtmlAgilityPack
Imports Tortenix.Xperios.Client
Imports System.Dynamic
Imports System.Text.Json
Imports System.Text.Json.Nodes
Imports VelneNor.SDKCore
Imports VelneNor.SDK
Imports Microsoft.VisualBasic.CompilerServices
Imports NPOI.OpenXmlFormats.Dml
Imports System.CodeDom
Imports System.Data
Imports System.Buffers
Imports HarfBuzzSharp
Imports Bytescout.Spreadsheet
Imports System.Runtime.CompilerServices

Partial Public Class ContactLedgerViewModelCollection
    Inherits ListBaseViewModelCollection(Of IContactLedgerViewModel)
    Implements IContactLedgerViewModelCollection
    Implements IExcelViewModel

    ''' <summary>
    ''' Only the first qualifying entry is handled: once a preparer runs, its reply is returned and
    ''' the loop ends. Entries whose parent invoice is not found are skipped. When nothing
    ''' qualifies, a plain success reply comes back, which looks the same as a completed
    ''' preparation.
    ''' </summary>
    Private Async Function AllocateSelectedAsync() As Task(Of ServerReplyContext)
        For Each LedgerTransactionViewModel In Me
            Dim DLInvoiceViewModel As DLInvoiceViewModel
            Dim DLInvoiceLineViewModel As DLInvoiceLineViewModel
            If LedgerTransactionViewModel.SourceTypeTD.GetUniqueID = 35 Then
                DLInvoiceLineViewModel = LedgerTransactionViewModel
                ' The parent invoice is looked up in this same collection by the entry's SourceID,
                ' so it must already be in the list for the entry to be handled.
                DLInvoiceViewModel = Me.FindItem(LedgerTransactionViewModel.SourceID.Value)
                If (DLInvoiceViewModel IsNot Nothing) Then
                    Dim RecalculateContext As ServerReplyContext = Await PrepareTuitionRecalculateAsync(DLInvoiceViewModel, DLInvoiceLineViewModel)
                    Return RecalculateContext
                End If
            ElseIf LedgerTransactionViewModel.SourceTypeTD.GetUniqueID = 28 Then
                DLInvoiceLineViewModel = LedgerTransactionViewModel
                DLInvoiceViewModel = Me.FindItem(LedgerTransactionViewModel.SourceID.Value)
                If (DLInvoiceViewModel IsNot Nothing) Then
                    Dim RecalculateContext As ServerReplyContext = Await PrepareGroupMemberRecalculateAsync(DLInvoiceViewModel, DLInvoiceLineViewModel)
                    Return RecalculateContext
                End If
            End If
        Next
        Return New ServerReplyContext With {.Success = True}
    End Function

    ''' <summary>
    ''' Handles one debtor per call: the first with no CandidateID that allows a bad-debt write-off
    ''' and is not yet written off. If there is none, a failed reply with no error context is
    ''' returned and no entry is added.
    ''' </summary>
    Public Async Function PostDLWriteOffAsync() As Task(Of ServerReplyContext)
        'find bad debt
        Dim DebtorLookupItem As LKDebtorViewModel = Me.RootViewModel.DebtorViewModelCollection.Where(Function(x) x.CandidateID.HasValue = False And x.CanBadDebtWriteoff And Not x.WrittenOff).FirstOrDefault 'find debtor
        If DebtorLookupItem Is Nothing Then Return New ServerReplyContext With {.Success = False}
        ' The debtor's full record is loaded so that ItemID and DebtBalance below come from it.
        Await DebtorLookupItem.EnsureItemLoadedAsync
        'ready writeoff form
        Dim newLedgerTransactionViewModel As ContactLedgerViewModel = Await Me.AddNewAsync()
        newLedgerTransactionViewModel.LedgerType = 310
        Await newLedgerTransactionViewModel.LoadLookupsAsync
        newLedgerTransactionViewModel.SourceTypeTD = Me.RootViewModel.TDSourceTypeViewModelCollection.Where(Function(x) x.SourceType = 11).FirstOrDefault 'debtor
        newLedgerTransactionViewModel.SourceID = DebtorLookupItem.ItemID
        ' Negating the balance makes the entry offset the debt. For example, a DebtBalance of
        ' 250.00 gives an Amount of -250.00.
        newLedgerTransactionViewModel.Amount = DebtorLookupItem.DebtBalance * -1
        ' VAT starts at zero and stays that way when no BADDEBT tax code is defined.
        newLedgerTransactionViewModel.VATRate = 0
        newLedgerTransactionViewModel.VATValue = 0
        newLedgerTransactionViewModel.TaxDate = Now()
        newLedgerTransactionViewModel.AccountingDate = Now()
        newLedgerTransactionViewModel.Narrative = "Debt Bad Debt Writeoff"

        'tax codes
        Await newLedgerTransactionViewModel.LoadLookupsAsync
        ' Without a BADDEBT code in the defaults, the entry is left with no nominal or tax code.
        Dim NominalLookupItem As LKTaxCodeViewModel = Me.RootViewModel.LKDefaultsViewModel.GetTaxCode("BADDEBT") 'find nominal
        If (NominalLookupItem IsNot Nothing) Then
            newLedgerTransactionViewModel.NominalLookup = NominalLookupItem.NominalLookup
            newLedgerTransactionViewModel.TaxCodeLookup = NominalLookupItem.ItemID
            newLedgerTransactionViewModel.VATRate = NominalLookupItem.VATRate
        End If
        newLedgerTransactionViewModel.Modified = True
        ' The new entry travels back to the caller in SavedContext, flagged as modified.
        Return New ServerReplyContext With {.Success = True, .SavedContext = newLedgerTransactionViewModel}
    End Function

    ''' <summary>
    ''' Either recharges a subsidised line in place or opens the tuition calculation panel. The
    ''' returned reply describes only that step, not a saved recalculation.
    ''' </summary>
    Private Async Function PrepareTuitionRecalculateAsync(ByVal DLInvoiceViewModel As DLInvoiceViewModel, ByVal DLInvoiceLineViewModel As DLInvoiceLineViewModel) As Task(Of ServerReplyContext)

        'update amount of original line - will also update value in associated ledger parent
        'find original subsidy invoice
        If (DLInvoiceLineViewModel.SourceType = 5) Then
            Dim DLInvoiceLineProxy As New DLInvoiceLineProxy
            Using DLInvoiceLineProxy
                Dim DLInvoiceLineModelContext As ServerModelReplyContext(Of DLInvoiceLineModel) = Await DLInvoiceLineProxy.GetDLInvoiceLineModelAsync(DLInvoiceLineViewModel.SourceID)
                Select Case DLInvoiceLineModelContext.Success
                    Case False
                        DisplayErrorMessage("Read Subsidised Invoice ", DLInvoiceLineModelContext.ErrorContext, True)
                        ' A failed read is shown and returned unchanged. A successful read with no
                        ' model is turned into a "Not Found" error below.
                        Return DLInvoiceLineModelContext
                    Case Else
                        If DLInvoiceLineModelContext.Model Is Nothing Then
                            DisplayErrorMessage("Read Subsidised Invoice ", "Not Found", True)
                            DLInvoiceLineModelContext.SetError("Read Subsidised Invoice ", "Not Found")
                            Return DLInvoiceLineModelContext
                        End If

                        'update ledger entry
                        DLInvoiceViewModel.LKDLInvoiceViewModel.LKDLInvoiceModel.TransValue -= DLInvoiceLineViewModel.TransValue
                        'update line                    
                        With DLInvoiceLineModelContext.Model
                            ' Cost and goods value both become the original line's subsidy amount.
                            DLInvoiceLineViewModel.Cost = .SubsidyAmt
                            DLInvoiceLineViewModel.GoodsValue = .SubsidyAmt
                            ' VAT is recomputed on the new goods value at the line's unchanged
                            ' VATRate.
                            DLInvoiceLineViewModel.VATValue = DecimalExtensions.Percent(DLInvoiceLineViewModel.GoodsValue, DLInvoiceLineViewModel.VATRate)
                            DLInvoiceLineViewModel.Narrative = .Narrative & " Subsidy recharge"
                        End With
                        ' The line's value was taken off the invoice's ledger TransValue before
                        ' the edit and is added back here, so the total moves by the change. For
                        ' example, a total of 500 with a line going from 100 to 60 becomes 500 -
                        ' 100 + 60 = 460.
                        DLInvoiceViewModel.LKDLInvoiceViewModel.LKDLInvoiceModel.TransValue += DLInvoiceLineViewModel.TransValue
                        ' Refreshing runs line first, then the debtor summary, then the invoice
                        ' summary, so the totals read the updated line.
                        DLInvoiceLineViewModel.RefreshLineValues()
                        Me.RefreshDebtorSummaryValues()
                        DLInvoiceViewModel.RefreshInvoiceSummaryValues()

                        Return DLInvoiceLineModelContext
                End Select
            End Using
        End If

        'Get Calculation Application
        Dim TuitionApplicantViewModel As TuitionApplicantViewModel = Me.PupilActivityViewModelCollection.VmList.Where(Function(x) x.ActivityType = 95 And x.LedgerCandidateID = DLInvoiceLineViewModel.SourceID).FirstOrDefault()
        ' The applicant is first sought among loaded activities with ActivityType 95 whose
        ' LedgerCandidateID matches the line's SourceID. Otherwise it is fetched from the server
        ' as a TuitionApplicantViewModel, and a failed fetch is shown and returned.
        If TuitionApplicantViewModel Is Nothing Then
            Dim GetPupilActivityContext As ServerObjectReplyContext(Of IPupilActivityViewModel) = Await Me.PupilActivityViewModelCollection.GetPupilActivityLookupItemAsync(DLInvoiceLineViewModel.SourceID, GetType(TuitionApplicantViewModel))
            Select Case GetPupilActivityContext.Success
                Case True : TuitionApplicantViewModel = GetPupilActivityContext.ReplyObject
                Case Else : DisplayErrorMessage("Get Tuition", GetPupilActivityContext.ErrorContext) : Return GetPupilActivityContext.ToServerReplyContext
            End Select
        End If

        ' - load in calculation values
        Await TuitionApplicantViewModel.LoadLookupsAsync
        ' These loads fill AcademicYearLK, which must contain the invoice's AcademicYearTerm. The
        ' plan collection's year is then set from that entry rather than from the current year.
        Await Me.ActivityPlanViewModelCollection.LoadLookupsAsync
        Await Me.LoadLookupsAsync

        'set academic year no for activity lookup - could be different to current academic year for prepayments and tuition
        Me.ActivityPlanViewModelCollection.AcademicYearNo = Me.ActivityPlanViewModelCollection.AcademicYearLK.Where(Function(x) x.AcademicYearNo = DLInvoiceViewModel.AcademicYearTerm).FirstOrDefault.AcademicYearNo
        ' A plan is fetched only when the applicant has one. It is then found in VmList by
        ' ActivityPlan, so the fetch must have placed it there before its venue contact is loaded.
        If TuitionApplicantViewModel.ActivityPlan IsNot Nothing Then
            Dim ActivityPlanModelContext As ServerReplyContext = Await Me.ActivityPlanViewModelCollection.GetActivityPlanLookupAsync(TuitionApplicantViewModel.ActivityPlan)
            Select Case ActivityPlanModelContext.Success
                Case False : DisplayErrorMessage("Read Activity Plan ", ActivityPlanModelContext.ErrorContext) : Return ActivityPlanModelContext
                Case Else
            End Select
            Await Me.ActivityPlanViewModelCollection.VmList.Where(Function(x) x.ActivityPlan = TuitionApplicantViewModel.ActivityPlan).FirstOrDefault.EnsureVenueID_ContactLKLoadedAsync
        End If
        Await TuitionApplicantViewModel.EnsureVenueContactID_ContactLKLoadedAsync

        Await Me.LoadLookupsAsync

        ' The full applicant record is loaded and its lookups refreshed before the calculation
        ' reads it.
        Await TuitionApplicantViewModel.EnsureItemLoadedAsync
        Await TuitionApplicantViewModel.LoadLookupsAsync

        'load with activity plan - academic year taken from debtor payment.
        TuitionApplicantViewModel.CalculationAcademicYearTerm = DLInvoiceViewModel.AcademicYearTerm

        'Calculate value
        Dim TuitionCalculateViewModel As New DLInvoiceRecalculateViewModel(Me.RootViewModel, Me.ParentViewModel)
        ' The applicant now carries the invoice's academic term as its calculation term, so the
        ' calculation works on that year. A failed definition is shown and returned before any
        ' panel opens.
        Dim DefineForCalculationContext As ServerReplyContext = Await TuitionCalculateViewModel.DefineForRecalculationAsync(Me.DisplayContainerViewModel, TuitionApplicantViewModel)
        If DefineForCalculationContext.Success = False Then
            DisplayErrorMessage("Calculation ", DefineForCalculationContext.ErrorContext)
            Return DefineForCalculationContext
        End If

        'display calculation screen
        Dim RecalculateView = CType(Bootstrapper.Resolve(GetType(IViewLoader)), IViewLoader).GetDialogView("ucDLInvoiceRecalculate", TuitionCalculateViewModel)
        Dim RecalculatePanel As New DisplayPanelViewModel With {.View = RecalculateView, .ViewModel = TuitionCalculateViewModel}
        ' Later cancel and save go through these handlers; this method only reports whether the
        ' panel could be set up.
        TuitionCalculateViewModel.CloseAction = AddressOf TuitionCalculateCancel
        TuitionCalculateViewModel.SaveAction = AddressOf TuitionPriceSave
        Me.DisplayContainerViewModel.FlyinPanel = RecalculatePanel
        Me.DisplayContainerViewModel.FlyinPanelShow = True
        TuitionCalculateViewModel.Modified = True
        Return DefineForCalculationContext
    End Function

    ''' <summary>
    ''' Follows the tuition flow for group members, without the subsidy branch or activity-plan
    ''' loading. It also reuses the tuition cancel and save handlers.
    ''' </summary>
    Private Async Function PrepareGroupMemberRecalculateAsync(ByVal DLInvoiceViewModel As DLInvoiceViewModel, ByVal DLInvoiceLineViewModel As DLInvoiceLineViewModel) As Task(Of ServerReplyContext)

        'Get Calculation Application
        Dim GroupMemberApplicationViewModel As IGroupMemberViewModel = Me.GroupMemberViewModelCollection.VmList.OfType(Of GroupMemberViewModel).Where(Function(x) x.LedgerCandidateID = DLInvoiceLineViewModel.SourceID).FirstOrDefault()
        ' Only GroupMemberViewModel entries are searched, by LedgerCandidateID. On a miss the
        ' member is fetched from the server, and a failed fetch is shown and returned.
        If GroupMemberApplicationViewModel Is Nothing Then
            Dim GetPupilActivityContext As ServerObjectReplyContext(Of IPupilActivityViewModel) = Await Me.GroupMemberViewModelCollection.GetPupilActivityLookupItemAsync(DLInvoiceLineViewModel.SourceID, GetType(GroupMemberViewModel))
            Select Case GetPupilActivityContext.Success
                Case True : GroupMemberApplicationViewModel = GetPupilActivityContext.ReplyObject
                Case Else : DisplayErrorMessage("Get Group Member", GetPupilActivityContext.ErrorContext) : Return GetPupilActivityContext.ToServerReplyContext
            End Select
        End If

        ' - load in calculation values
        Await GroupMemberApplicationViewModel.LoadLookupsAsync

        Await Me.LoadLookupsAsync

        ' The full member record is loaded and its lookups refreshed before its calculation term
        ' is set.
        Await GroupMemberApplicationViewModel.EnsureItemLoadedAsync
        Await GroupMemberApplicationViewModel.LoadLookupsAsync

        'load with activity plan - academic year taken from debtor payment.
        GroupMemberApplicationViewModel.CalculationAcademicYearTerm = DLInvoiceViewModel.AcademicYearTerm

        'Calculate value
        Dim GroupMemberCalculateViewModel As New DLInvoiceRecalculateViewModel(Me.RootViewModel, Me.ParentViewModel)
        ' A failed definition is shown and returned before any panel opens.
        Dim DefineForCalculationContext As ServerReplyContext = Await GroupMemberCalculateViewModel.DefineForRecalculationAsync(Me.DisplayContainerViewModel, GroupMemberApplicationViewModel)
        If DefineForCalculationContext.Success = False Then
            DisplayErrorMessage("Calculation ", DefineForCalculationContext.ErrorContext)
            Return DefineForCalculationContext
        End If

        'display calculation screen
        Dim RecalculateView = CType(Bootstrapper.Resolve(GetType(IViewLoader)), IViewLoader).GetDialogView("ucDLInvoiceRecalculate", GroupMemberCalculateViewModel)
        Dim GroupMemberPanel As New DisplayPanelViewModel With {.View = RecalculateView, .ViewModel = GroupMemberCalculateViewModel}
        ' The group-member panel shares the tuition cancel and save handlers.
        GroupMemberCalculateViewModel.CloseAction = AddressOf TuitionCalculateCancel
        GroupMemberCalculateViewModel.SaveAction = AddressOf TuitionPriceSave
        Me.DisplayContainerViewModel.FlyinPanel = GroupMemberPanel
        Me.DisplayContainerViewModel.FlyinPanelShow = True
        GroupMemberCalculateViewModel.Modified = True
        Return DefineForCalculationContext
    End Function

End Class
