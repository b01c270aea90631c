' Extends the contact view model with two overrides: post-update processing of its child
' collections, and defaults for a new contact. After the base update succeeds, the update step
' saves diary entries, then reloads and puts pupil activities, then updates activity plans. It
' then reloads pupil activities, puts the diary again, and restores every child collection. Each
' step returns the first unsuccessful server reply, so any later collection is left untouched. The
' diary, activity plan and contact activity collections may be Nothing and are then skipped, while
' the other collections are used without a check.
Imports System.Drawing
Imports HtmlAgilityPack
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Models

Partial Public Class ContactViewModel
    Implements IActivityServiceViewModel

#Region "Conrete Update User Code"
    Public Overrides Async Function AfterUpdateProcessUserCodeAsync() As Task(Of ServerReplyContext)


        '<Local>

        Dim ServerReply As ServerReplyContext

        '</Local>

        '<Statement>

        ServerReply = Await MyBase.AfterUpdateProcessUserCodeAsync()
        ' Child collections are touched only after the base update succeeds.
        If Not ServerReply.Success Then Return ServerReply

        '</Statement>

        '<TemplateCommand>

        If DiaryViewModelCollection IsNot Nothing Then

            '</TemplateCommand>

            ServerReply = Await DiaryViewModelCollection.UpdateListAsync(ObjectStateActionEnum.StateSave)
            If Not ServerReply.Success Then Return ServerReply

            '<TemplateCommand>

        End If

        '</TemplateCommand>

        '<Comment>
        'We know we have no unsaved records in our list,
        'So this get will just repopulate the list to ensure
        'the data is a true reflection of the database.

        ServerReply = Await PupilActivityViewModelCollection.UpdateListAsync(ObjectStateActionEnum.StateGet)
        If Not ServerReply.Success Then Return ServerReply

        '</Comment>

        '<Statement>

        ServerReply = Await PupilActivityViewModelCollection.UpdateListAsync(ObjectStateActionEnum.StatePut)
        ' The put runs straight after the get, so it works on the list just reloaded.
        If Not ServerReply.Success Then Return ServerReply

        '</Statement>

        '<TemplateCommand>

        If ActivityPlanViewModelCollection IsNot Nothing Then

            '</TemplateCommand>

            ServerReply = Await ActivityPlanViewModelCollection.UpdateActivityPlansAsync
            ' On success the current plan, if any, is switched back to view mode below.
            If Not ServerReply.Success Then Return ServerReply

            '<TemplateCommand>

            If ActivityPlanViewModelCollection.CurrentListViewModel IsNot Nothing Then

                '</TemplateCommand>

                '<Statement>

                ActivityPlanViewModelCollection.CurrentListViewModel.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode

                '</Statement>

                '<TemplateCommand>

            End If

            '</TemplateCommand>

            '<Comment>
            'we have just updated the list in the update plans above.

            '</Comment>

            '<Statement>
        End If


        ' Pupil activities are fetched again so they reflect the activity plan update.
        ServerReply = Await PupilActivityViewModelCollection.UpdateListAsync(ObjectStateActionEnum.StateGet)
        If Not ServerReply.Success Then Return ServerReply

        If DiaryViewModelCollection IsNot Nothing Then

            ServerReply = Await DiaryViewModelCollection.UpdateListAsync(ObjectStateActionEnum.StatePut)
            If Not ServerReply.Success Then Return ServerReply

        End If

        ' From here each collection is restored in turn: pupil activities, diary, ledger, contact
        ' activities, then non-working time.
        ServerReply = Await PupilActivityViewModelCollection.UpdateListAsync(ObjectStateActionEnum.StateRestore)
        If Not ServerReply.Success Then Return ServerReply

        If DiaryViewModelCollection IsNot Nothing Then

            ServerReply = Await DiaryViewModelCollection.UpdateListAsync(ObjectStateActionEnum.StateRestore)
            If Not ServerReply.Success Then Return ServerReply

        End If

        ServerReply = Await ContactLedgerViewModelCollection.UpdateListAsync(ObjectStateActionEnum.StateRestore)
        If Not ServerReply.Success Then Return ServerReply

        If ContactActivityViewModelCollection IsNot Nothing Then
            ServerReply = Await ContactActivityViewModelCollection.UpdateListAsync(ObjectStateActionEnum.StateRestore)
            If Not ServerReply.Success Then Return ServerReply
        End If

        ' The final restore's reply is returned as it is, so the caller sees its success or
        ' failure.
        ServerReply = Await NonWorkingTimeViewModelCollection.UpdateListAsync(ObjectStateActionEnum.StateRestore)
        Return ServerReply

        '</Statement>


    End Function
#End Region

#Region "Concrete NewClass Code"
    Public Overrides Async Function SetDefaultsAsync() As Task(Of Boolean)

        ' Clears any linked model left over, so a new contact starts without one.
        ZendevioContactModel = Nothing

        Individual = True
        IsPerson = True
        ' A new contact takes its country from the current configuration.
        CountryCode = XperiosViewModel.CurrentConfiguration.CountryCode

        ' The base defaults run after these assignments, and their Boolean is the result.
        Return Await MyBase.SetDefaultsAsync()

    End Function
#End Region

End Class
