' Loads, saves and mirrors one tuition billing record through TuitionBillingProxy. GetItem fetches
' the model for Me.ID, stores it in ItemModel, runs the before and after hooks and clears
' Modified. Save runs OKToSave, BeforeUpdateUserCode, the server update and AfterUpdateUserCode in
' turn, stopping at the first reply whose Success is false, and then calls UpdateLKData to push
' the record to the sync store.
#Region "Imports"
Imports System.ComponentModel
Imports System.Threading.Tasks
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
#End Region
Partial Public Class TuitionBillingViewModel
	Inherits ListModifyItemBaseViewModel

#Region "LK X ModifyVM"
    Public ReadOnly Property TransID As Guid?
        Get
            ' Yields Nothing when no LK view model is attached, so callers must handle a missing
            ' TransID.
            Return If(LKTuitionBillingViewModel IsNot Nothing, LKTuitionBillingViewModel.TransID, CType(Nothing, Guid?))
        End Get
    End Property
#End Region

#Region "base overrides"

#Region "GetItem"
    Overrides Async Function GetItem(ByVal ID As System.Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' ID is set first because the other overload reads Me.ID for the fetch.
        Me.ID = ID
        Return Await GetItem(IncludeDependantsMask)
    End Function

    Overrides Async Function GetItem(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When no update is required the server is not contacted and a fresh reply is returned.
        If Not Me.UpdateRequired Then Return New ServerReplyContext
        ' Lookups are loaded only for a standalone view model, one with no parent collection.
        If Me.ParentCollection Is Nothing Then LookupsLoaded = Await LoadLookups()
        BeforeGetItem()
        Dim dp As New TuitionBillingProxy()
        Dim res As ServerModelReplyContext(Of TuitionBillingModel) = Await dp.GetTuitionBillingAsync(Me.ID, False)
        If res.Success Then
            ' A successful call that returns no model is turned into a failure with a not-found
            ' error, so an empty item is never treated as loaded.
            If res.Model Is Nothing Then
                res.ResultInformation = "" '//Optional
                res.Success = False
                res.ErrorContext = New ErrorContext(String.Format("TuitionBilling with ID {0} not found", Me.ID), "", "") '//Optional
                Return res.ToServerReplyContext
            Else
                Me.ItemModel = res.Model
                LoadLinkedTables()
                AfterGetItem()
                RaisePropertyChanged("")  '//Tell view something has changed
                ' Cleared last so the freshly loaded values do not count as user edits.
                Modified = False
            End If
        End If
        Return res.ToServerReplyContext
    End Function
#End Region

#Region "Save"
    Public Overrides Async Function [Save]() As Task(Of ServerReplyContext)
        Dim res As ServerReplyContext = Me.OKToSave
        If Not res.Success Then Return res
        res = Await BeforeUpdateUserCode()
        If res.Success Then
            Dim dp As New TuitionBillingProxy
            '//Continue only if communications with server is successful
            res = Await dp.UpdateTuitionBillingAsync(Me.ItemModel, False)
            If res.Success Then
                res = Await AfterUpdateUserCode()
                If res.Success Then
                    MyBase.Modified = False  '//Will force nested updates if and when [Save] is called
                    ' Sync runs only after both the update and the after-update hook succeed, and
                    ' its outcome does not change the reply Save returns.
                    Await UpdateLKData(dp)
                End If
            End If
        End If
        Return res
    End Function

    Public Async Function UpdateLKData(ByVal TuitionBillingProxy As TuitionBillingProxy) As Task


        '//Only update to sync is we added it or the identity been modified. The 'WasAddedOrModified' handles this for us.
        If ItemModel.WasAddedOrModified Then
            ' Sends a snapshot of the current field values, and the reply is not checked. A record
            ' that was neither added, modified nor deleted sends nothing.
            Dim res = Await TuitionBillingProxy.UpdateTuitionBillingToSyncAsync(True, New Models.syncTuitionBillingModel With {.TuitionBilling = Me.TuitionBilling, .TuitionApplicant = Me.TuitionApplicant, .ActivityPlan = Me.ActivityPlan, .ActivityRate = Me.ActivityRate, .StartDate = Me.StartDate, .EndDate = Me.EndDate, .AcademicYear = Me.AcademicYear, .Debtor = Me.Debtor, .Cost = Me.Cost, .DiscountDsc = Me.DiscountDsc, .Discount = Me.Discount, .Bursary1 = Me.Bursary1, .Bursary1Amt = Me.Bursary1Amt, .Bursary2 = Me.Bursary2, .Bursary2Amt = Me.Bursary2Amt, .Remission = Me.Remission, .RemissionAmt = Me.RemissionAmt, .GoodsValue = Me.GoodsValue, .VATRate = Me.VATRate, .VATValue = Me.VATValue, .Package = Me.Package}, False)
        ElseIf ItemModel.WasDeleted Then
            ' A deleted record is removed from sync by its TuitionBilling value.
            Dim res = Await TuitionBillingProxy.DeleteTuitionBillingToSyncAsync(True, Me.TuitionBilling, False)
        End If
	End Function
#End Region

#End Region

End Class
