' Loads and saves a single hire billing record through HireBillingProxy, then mirrors saved
' changes to a sync service. GetItem may skip the fetch entirely, then copies the fetched model in
' and marks the item unmodified. Save runs a chain of stages and stops at the first failed reply,
' returning it. Only when every stage succeeds does it clear Modified and call UpdateLKData with
' the same proxy. UpdateLKData sends either a full copy of the fields or a delete by key,
' depending on the model's state.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.DataProxy


Partial Public Class HireBillingViewModel
Inherits ListModifyItemBaseViewModel
#Region "AutoGen"

    Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        ' The mask is stored before the update check, so it is kept even when no fetch happens.
        Me.IncludeDependantsMask = IncludeDependantsMask
        If Not UpdateRequired() Then
            Return New ServerReplyContext
        End If

        If ParentCollection Is Nothing Then
            Me.LookupsLoaded = Await LoadLookups()
        End If

        Me.BeforeGetItem()

        Dim objHireBillingProxy As New HireBillingProxy()

        Dim objServerResponse As ServerModelReplyContext(Of HireBillingModel) =
            Await objHireBillingProxy.GetHireBillingAsync(ID, False)

        If objServerResponse.Success Then

            ' A successful reply with no model is turned into a failure carrying a message such as
            ' "HireBilling with ID 42 not found", so callers see Success as False.
            If objServerResponse.Model Is Nothing Then
                objServerResponse.ResultInformation = ""
                objServerResponse.Success = False
                objServerResponse.ErrorContext = New ErrorContext(String.Format("HireBilling with ID {0} not found", Me.ID), "", "")

                Return objServerResponse.ToServerReplyContext()
            End If

            Me.ItemModel = objServerResponse.Model
            LoadLinkedTables()

            Me.AfterGetItem()

            ' An empty property name notifies bindings that every property changed; Modified is
            ' cleared afterwards so the loaded item starts unmodified.
            Me.RaisePropertyChanged("")
            Me.Modified = False

        End If

        ' On a failed fetch the previous ItemModel is kept and the server's reply is returned as
        ' is.
        Return objServerResponse.ToServerReplyContext()

    End Function

    Public Overrides Async Function Save() As Task(Of ServerReplyContext)

        Dim objServerResponse As ServerReplyContext = OKToSave()

        ' Order is OKToSave, BeforeUpdateUserCode, the proxy update, then AfterUpdateUserCode;
        ' each runs only if the previous reply succeeded.
        If objServerResponse.Success Then

            objServerResponse = Await BeforeUpdateUserCode()

            If objServerResponse.Success Then

                Dim objHireBillingProxy As New HireBillingProxy()

                objServerResponse = Await objHireBillingProxy.UpdateHireBillingAsync(ItemModel, False)

                If objServerResponse.Success Then

                    objServerResponse = Await AfterUpdateUserCode()

                    If objServerResponse.Success Then

                        Me.Modified = False
                        ' The sync call's outcome does not change the reply that Save returns.
                        Await UpdateLKData(objHireBillingProxy)

                    End If

                End If

            End If

        End If

        Return objServerResponse

    End Function

#End Region

#Region "Attachments"
#Region "Custom Code"

#End Region
#End Region

#Region "LinkedTables"
#Region "Custom Code"

    Public Async Function UpdateLKData(HireBillingProxy As HireBillingProxy) As Task

        ' Added-or-modified is checked before deleted; a model in neither state sends nothing.
        If ItemModel.WasAddedOrModified Then

            Dim objSyncHireBillingModel As New syncHireBillingModel

            objSyncHireBillingModel.HireBilling = HireBilling
            objSyncHireBillingModel.HireID = HireID
            objSyncHireBillingModel.AcademicYear = AcademicYear
            objSyncHireBillingModel.Cost = Cost
            objSyncHireBillingModel.Bursary1 = Bursary1
            objSyncHireBillingModel.Bursary1Amt = Bursary1Amt
            objSyncHireBillingModel.Bursary2 = Bursary2
            objSyncHireBillingModel.Bursary2Amt = Bursary2Amt
            objSyncHireBillingModel.Remission = Remission
            objSyncHireBillingModel.RemissionAmt = RemissionAmt
            objSyncHireBillingModel.DiscountDsc = DiscountDsc
            objSyncHireBillingModel.Discount = Discount
            objSyncHireBillingModel.GoodsValue = GoodsValue
            objSyncHireBillingModel.VATRate = VATRate
            objSyncHireBillingModel.VATValue = VATValue
            objSyncHireBillingModel.Package = Package

            Await HireBillingProxy.UpdateHireBillingToSyncAsync(True, objSyncHireBillingModel, False)
        ElseIf ItemModel.WasDeleted Then
            ' A deletion sends only the HireBilling key, not the full record.
            Await HireBillingProxy.DeleteHireBillingToSyncAsync(True, HireBilling, False)
        End If

    End Function

#End Region
#End Region

End Class
