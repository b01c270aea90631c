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
#Region " LK - AuditionTimeSlot_AuditionTimeSlotLK : LowerKeyAuditionTimeSlot "

    Protected Overridable Async Function EnsureAuditionTimeSlot_AuditionTimeSlotLKLoadedAsync() As Task
        ' Fetches only when nothing is cached or the cached ID no longer matches
        ' AuditionTimeSlot. Changing the slot forces a reload, and the same slot reuses the
        ' cache.
        If Me.m_AuditionTimeSlot_AuditionTimeSlotLK Is Nothing OrElse Me.m_AuditionTimeSlot_AuditionTimeSlotLK.ID <> Me.AuditionTimeSlot Then
            Dim ClientProxy As New Tortenix.Xperios.DataProxy.AuditionTimeSlotProxy(Me.UseMaster, False)
            Dim ReplyModel As ServerLKModelReplyContext(Of LKAuditionTimeSlotModel) = Await ClientProxy.AuditionTimeSlotLookupItemAsync(CType(Me.AuditionTimeSlot, Guid))
            ' On failure the old cached lookup is kept and an error is shown. The ID still
            ' mismatches, so the next call tries again.
            If Not ReplyModel.Success Then
                DisplayErrorMessage("Lookup AuditionTimeSlot", ReplyModel.ErrorContext, Nothing)
            Else
                Me.m_AuditionTimeSlot_AuditionTimeSlotLK = New LKAuditionTimeSlotViewModel() With {.LKAuditionTimeSlotModel = ReplyModel.Model}
                ' Both names are raised so bindings on the lookup and on the display name
                ' refresh together.
                Me.RaisePropertyChanged("AuditionTimeSlot_AuditionTimeSlotLK")
                Me.RaisePropertyChanged("AuditionTimeSlot_DisplayName")
                Me.LookupPopulated("AuditionTimeSlot_AuditionTimeSlotLK")
            End If
        End If

    End Function

#End Region ' LKSource - AuditionTimeSlot: LowerKeyAuditionTimeSlot

End Class
