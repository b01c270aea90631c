' Loads the DNC initiator contact for the current item: its EnsureContact1ID text is split into
' filter fields, the proxy fetches matching contacts, and the result updates the context's
' initiator model, opening the contact 1 edit menu only when that update succeeds.
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core

Partial Public Class BookingPupilViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' Contact 1 wird für das Empfänger-Contact-DNC-Verhältnis verwendet
    ''' </summary>
    Public Async Function EnsureContact1ID_ContactLKLoadedAsync() As Task

        With Me.MyListViewItemModel.EnsureContact1ID.ToString()
            Dim l_CI = Me.ObjectContext.ContactLKModelDNCInitiator
            ' The ID text must hold at least 15 pipe-separated fields; fields 0 to 14 become the
            ' filter arguments in order, any further fields are ignored, and fewer fields raise an
            ' index error.
            Dim l_RV = Await Me.DataProxy.GetLKContactModelListAsync(Me.ObjectContext,
                                            M_TabCon.DNCInitiatorFilterCollection(.Split("|")(0), .Split("|")(1),
                                                                                  .Split("|")(2), .Split("|")(3),
                                                                                  .Split("|")(4), .Split("|")(5),
                                                                                  .Split("|")(6), .Split("|")(7),
                                                                                  .Split("|")(8), .Split("|")(9),
                                                                                  .Split("|")(10), .Split("|")(11),
                                                                                  .Split("|")(12), .Split("|")(13),
                                                                                  .Split("|")(14)
                                            ))

            ' If the update reports failure, the method ends without opening the menu.
            If (UpdateLKModelIfValidByID(l_CI, Me.ObjectContext, l_RV.Entity)) Then
                OpenEditContact1Menu.ExecuteIfCan()
                Return
            End If
        End With

    End Function

End Class
