Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy

Partial Public Class TuitionInviteViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Save Methods"

#Region "User Code"

    ''' <summary>
    ''' Saves the record, giving the user an opportunity to update data before and after the record is changed
    ''' </summary>
    ''' <returns>The server reply for the save</returns>
    ''' <remarks></remarks>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        ' Each step runs only when the one before reported success. Otherwise that failing reply
        ' is returned unchanged and the later steps are skipped.
        Dim RVal As ServerReplyContext

        'Give the user an opportunity to change the record
        RVal = Await Me.BeforeUpdateUserCodeAsync()

        If RVal.Success = True Then
            Dim TuitionInviteProxy As TuitionInviteProxy

            TuitionInviteProxy = New TuitionInviteProxy(Me.UseMaster, False)

            'Save the record 
            RVal = Await TuitionInviteProxy.UpdateTuitionInviteModelAsync(Me.ItemModel)

            If RVal.Success = True Then
                'Let the user change the record
                RVal = Await Me.AfterUpdateUserCodeAsync()

                If RVal.Success = True Then
                    'Turn off modified 
                    Me.Modified = False

                    ' Modified stays set and the local store is left alone unless both the server
                    ' save and the after-update code succeeded.
                    Await Me.UpdateLKDataAsync(TuitionInviteProxy)
                End If
            End If
        End If

        Return RVal
    End Function

#End Region

#Region "Update LK Data"


    ''' <summary>
    ''' Updates the LK data after the record is added, modified or deleted
    ''' </summary>
    ''' <param name="TuitionInviteProxy">The Tuition Invite Proxy used to handle the update</param>
    ''' <remarks></remarks>
    Public Async Function UpdateLKDataAsync(TuitionInviteProxy As TuitionInviteProxy) As Task
        ' An item that was neither added, modified nor deleted leaves the local store untouched.
        If Me.ItemModel.WasAddedOrModified() Then
            Dim TuitionInviteModel As TuitionInviteModel

            ' The local copy is built from the view model's current property values, not from
            ' ItemModel. Any field left out below reaches the local store with a new model's
            ' default value.
            TuitionInviteModel = New TuitionInviteModel

            'Copy the properties from the view model to the model
            With TuitionInviteModel
                .TuitionInvite = Me.TuitionInvite
                .PupilID = Me.PupilID
                .PupilFirstName = Me.PupilFirstName
                .Debtor = Me.Debtor
                .DebtorTitle = Me.DebtorTitle
                .DebtorFirstName = Me.DebtorFirstName
                .DebtorLastName = Me.DebtorLastName
                .DebtorEmail = Me.DebtorEmail
                .ActivityPlanYear = Me.ActivityPlanYear
                .Subject = Me.Subject
                .TuitionActivityRate = Me.TuitionActivityRate
                .TuitionRemission = Me.TuitionRemission
                .TuitionSubsidy = Me.TuitionSubsidy
                .TuitionDiscountDsc = Me.TuitionDiscountDsc
                .TuitionDiscount = Me.TuitionDiscount
                .HireAvailable = Me.HireAvailable
                .ResourceGroup = Me.ResourceGroup
                .HireActivityRate = Me.HireActivityRate
                .HireRemission = Me.HireRemission
                .HireSubsidy = Me.HireSubsidy
                .HireDiscountDsc = Me.HireDiscountDsc
                .HireDiscount = Me.HireDiscount
                .Status = Me.Status
                .InviteDate = Me.InviteDate
                .NotificationDate = Me.NotificationDate
                .ProcessedDate = Me.ProcessedDate
                .TuitionApplicant = Me.TuitionApplicant
                .Tags = Me.Tags
            End With

            Await TuitionInviteProxy.UpdateTuitionInviteToSyncAsync(True, TuitionInviteModel)
        ElseIf Me.ItemModel.WasDeleted() Then
            ' Removal from the local store is keyed only on TuitionInvite.
            Await TuitionInviteProxy.DeleteTuitionInviteToSyncAsync(True, Me.TuitionInvite)
        End If
    End Function

#End Region

#End Region

End Class
