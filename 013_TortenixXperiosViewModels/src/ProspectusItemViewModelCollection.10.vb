' Loads prospectus item lookups for one Guid key (venue, additional information form, hire
' information form or prospectus) and builds a ProspectusItemViewModel for each one in this
' collection. Each of the four methods follows the same path: it optionally empties VmList, opens
' a ProspectusItemProxy with the collection's UseMaster setting and awaits the matching lookup. If
' the lookup fails, it stops and returns the converted reply. On success each returned
' LKProspectusItemModel is wrapped in an LKProspectusItemViewModel and given, with this
' collection, to a new ProspectusItemViewModel, which is awaited through InitialiseDataloadAsync.
' With ClearList False, models whose ID is already in VmList are skipped, so repeated calls merge
' their results.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ProspectusItemViewModelCollection
    Inherits ListBaseViewModelCollection(Of ProspectusItemViewModel)

    ''' <summary>
    ''' Get Prospectus Items by Venue ID
    ''' </summary>
    Public Async Function GetLookupByVenueIDAsync(ByVal VenueID As Guid,
                                                             Optional ByVal ClearList As Boolean = True) _
                                                            As Task(Of ServerReplyContext)

        ' Clearing happens before the server call, so a failed lookup leaves the list empty rather
        ' than holding its old contents.
        If ClearList Then Me.VmList.Clear()

        ' The Using block disposes the proxy on every exit, including the early failure return and
        ' any exception raised while awaiting.
        Using objDataProxy As New ProspectusItemProxy(Me.UseMaster, False)
            Dim objReply As ServerLKModelListReplyContext(Of LKProspectusItemModel) =
                Await objDataProxy.ProspectusItemLookupByVenueIDAsync(VenueID)

            ' A failed lookup returns its own reply converted to ServerReplyContext, so the caller
            ' sees the server's failure instead of the plain reply built at the end.
            If Not objReply.Success Then Return objReply.ToServerReplyContext

            For Each objModel In objReply.ModelList
                ' Gives the Any lambda below its own variable holding this iteration's model.
                Dim objViewModel = objModel

                If Not ClearList Then
                    ' This is the merge rule when appending. If VmList holds IDs A and B and the
                    ' reply returns B and C, B is skipped and only C is initialised. Each check
                    ' scans the whole list, so the cost grows with list size times reply size.
                    If Me.VmList.Any(Function(x) x.ID = objViewModel.ID) Then Continue For
                End If

                ' Items are initialised one after another, and each InitialiseDataloadAsync
                ' completes before the next model is looked at.
                Await (New ProspectusItemViewModel(Me, True, Nothing,
                                          New LKProspectusItemViewModel With {
                                          .LKProspectusItemModel = objViewModel},
                                          False)).InitialiseDataloadAsync
            Next

        End Using

        ' On success a new ServerReplyContext is returned rather than objReply's conversion.
        Return New ServerReplyContext()
    End Function

    ''' <summary>
    ''' Get Prospectus Items by AdditionalInformationForm ID
    ''' </summary>
    Public Async Function GetLookupByAdditionalInformationFormAsync(ByVal AdditionalInformationForm As Guid,
                                                             Optional ByVal ClearList As Boolean = True) _
                                                            As Task(Of ServerReplyContext)

        ' The list is cleared before the fetch, as in the venue lookup, so a failed fetch here
        ' also leaves it empty.
        If ClearList Then Me.VmList.Clear()

        Using objDataProxy As New ProspectusItemProxy(Me.UseMaster, False)
            Dim objReply As ServerLKModelListReplyContext(Of LKProspectusItemModel) =
                Await objDataProxy.ProspectusItemLookupByAdditionalInformationFormAsync _
                    (AdditionalInformationForm)

            ' A failure stops the method before any model in the reply is turned into a view
            ' model.
            If Not objReply.Success Then Return objReply.ToServerReplyContext

            For Each objModel In objReply.ModelList
                Dim objViewModel = objModel

                If Not ClearList Then
                    If Me.VmList.Any(Function(x) x.ID = objViewModel.ID) Then Continue For
                End If

                Await (New ProspectusItemViewModel(Me, True, Nothing,
                                          New LKProspectusItemViewModel With {
                                          .LKProspectusItemModel = objViewModel},
                                          False)).InitialiseDataloadAsync
            Next

        End Using

        Return New ServerReplyContext()
    End Function

    ''' <summary>
    ''' Get Prospectus Items by Hire Information Form ID
    ''' </summary>
    Public Async Function GetLookupByHireInformationFormAsync(ByVal HireInformationForm As Guid,
                                                             Optional ByVal ClearList As Boolean = True) _
                                                            As Task(Of ServerReplyContext)

        If ClearList Then Me.VmList.Clear()

        Using objDataProxy As New ProspectusItemProxy(Me.UseMaster, False)
            Dim objReply As ServerLKModelListReplyContext(Of LKProspectusItemModel) =
                Await objDataProxy.ProspectusItemLookupByHireInformationFormAsync(HireInformationForm)

            ' The proxy is still disposed by the Using block when this early return is taken.
            If Not objReply.Success Then Return objReply.ToServerReplyContext

            For Each objModel In objReply.ModelList
                Dim objViewModel = objModel

                If Not ClearList Then
                    ' With ClearList False, items already present from an earlier call, for
                    ' example a venue lookup, are kept and not rebuilt.
                    If Me.VmList.Any(Function(x) x.ID = objViewModel.ID) Then Continue For
                End If

                Await (New ProspectusItemViewModel(Me, True, Nothing,
                                          New LKProspectusItemViewModel With {
                                          .LKProspectusItemModel = objViewModel},
                                          False)).InitialiseDataloadAsync
            Next

        End Using

        Return New ServerReplyContext()
    End Function

    ''' <summary>
    ''' Get Prospectus Items by Prospectus ID
    ''' </summary>
    Public Async Function GetLookupByProspectusAsync(ByVal Prospectus As Guid,
                                                             Optional ByVal ClearList As Boolean = True) _
                                                            As Task(Of ServerReplyContext)

        If ClearList Then Me.VmList.Clear()

        Using objDataProxy As New ProspectusItemProxy(Me.UseMaster, False)
            Dim objReply As ServerLKModelListReplyContext(Of LKProspectusItemModel) =
                Await objDataProxy.ProspectusItemLookupByProspectusAsync(Prospectus)

            ' The failure reply is passed back unchanged apart from its conversion to
            ' ServerReplyContext.
            If Not objReply.Success Then Return objReply.ToServerReplyContext

            For Each objModel In objReply.ModelList
                Dim objViewModel = objModel

                If Not ClearList Then
                    If Me.VmList.Any(Function(x) x.ID = objViewModel.ID) Then Continue For
                End If

                Await (New ProspectusItemViewModel(Me, True, Nothing,
                                          New LKProspectusItemViewModel With {
                                          .LKProspectusItemModel = objViewModel},
                                          False)).InitialiseDataloadAsync
            Next

        End Using

        ' Reaching this line means every model in the reply was either skipped or initialised.
        Return New ServerReplyContext()
    End Function

End Class
