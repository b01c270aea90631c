Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core

Partial Public Class PurchaseViewModelCollection
    Inherits ListBaseViewModelCollection(Of PurchaseViewModel)

#Region "Methods - Async - Lookups"

    ''' <summary>
    ''' Returns a 'lookup' list of all the purchases against a specified pupil.
    ''' </summary>
    Public Async Function GetLookupByPupilIDAsync(ByVal PupilID As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)

        If ClearList = True Then Me.VmList.Clear()

        'Load all purchases with the specified PupilID...
        Using DP As PurchaseProxy = New PurchaseProxy(Me.UseMaster, False)

            Dim SRLvc As ServerLKModelListReplyContext(Of LKPurchaseModel) =
                Await DP.PurchaseLookupByPupilIDAsync(PupilID)

            If SRLvc.Success = False Then Return SRLvc.ToServerReplyContext
            For Each CF As LKPurchaseModel In SRLvc.ModelList
                'Don't add dupes - unless the list has been cleared...
                If (ClearList = False) AndAlso
                   (Me.VmList.Any(Function(E As PurchaseViewModel) E.PurchaseID = CF.PurchaseID)) Then Continue For

                'Create a new ViewModel and set everything as expected...
                Dim NewVM As PurchaseViewModel =
                    New PurchaseViewModel(Me, True, Nothing, New LKPurchaseViewModel With {.LKPurchaseModel = CF}, False)

                Await NewVM.InitialiseDataloadAsync()

            Next

        End Using

        Return New ServerReplyContext

    End Function

    ''' <summary>
    ''' Returns a 'lookup' list of all the purchases against a specified resource group.
    ''' </summary>
    Public Async Function GetLookupByResourceGroupAsync(ByVal ResourceGroup As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)

        If ClearList = True Then Me.VmList.Clear()

        'Load all purchases with the specified ResourceGroup...
        Using DP As PurchaseProxy = New PurchaseProxy(Me.UseMaster, False)

            Dim SRLvc As ServerLKModelListReplyContext(Of LKPurchaseModel) =
                Await DP.PurchaseLookupByResourceGroupAsync(ResourceGroup)

            If SRLvc.Success = False Then Return SRLvc.ToServerReplyContext
            For Each CF As LKPurchaseModel In SRLvc.ModelList
                'Don't add dupes - unless the list has been cleared...
                If (ClearList = False) AndAlso
                   (Me.VmList.Any(Function(E As PurchaseViewModel) E.PurchaseID = CF.PurchaseID)) Then Continue For

                'Create a new ViewModel and set everything as expected...
                Dim NewVM As PurchaseViewModel =
                    New PurchaseViewModel(Me, True, Nothing, New LKPurchaseViewModel With {.LKPurchaseModel = CF}, False)

                Await NewVM.InitialiseDataloadAsync()

            Next

        End Using

        Return New ServerReplyContext

    End Function

    ''' <summary>
    ''' Returns a 'lookup' list of all the purchases against a specified resource type.
    ''' </summary>
    Public Async Function GetLookupByResourceTypeAsync(ByVal ResourceType As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)

        If ClearList = True Then Me.VmList.Clear()

        'Load all purchases with the specified ResourceType...
        Using DP As PurchaseProxy = New PurchaseProxy(Me.UseMaster, False)

            Dim SRLvc As ServerLKModelListReplyContext(Of LKPurchaseModel) =
                Await DP.PurchaseLookupByResourceTypeAsync(ResourceType)

            If SRLvc.Success = False Then Return SRLvc.ToServerReplyContext
            For Each CF As LKPurchaseModel In SRLvc.ModelList
                'Don't add dupes - unless the list has been cleared...
                If (ClearList = False) AndAlso
                   (Me.VmList.Any(Function(E As PurchaseViewModel) E.PurchaseID = CF.PurchaseID)) Then Continue For

                'Create a new ViewModel and set everything as expected...
                Dim NewVM As PurchaseViewModel =
                    New PurchaseViewModel(Me, True, Nothing, New LKPurchaseViewModel With {.LKPurchaseModel = CF}, False)

                Await NewVM.InitialiseDataloadAsync()

            Next

        End Using

        Return New ServerReplyContext

    End Function

    ''' <summary>
    ''' Returns a 'lookup' list of all the purchases against a specified service type.
    ''' </summary>
    Public Async Function GetLookupByServiceTypeAsync(ByVal ServiceType As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)

        If ClearList = True Then Me.VmList.Clear()

        'Load all purchases with the specified ServiceType...
        Using DP As PurchaseProxy = New PurchaseProxy(Me.UseMaster, False)

            Dim SRLvc As ServerLKModelListReplyContext(Of LKPurchaseModel) =
                Await DP.PurchaseLookupByServiceTypeAsync(ServiceType)

            If SRLvc.Success = False Then Return SRLvc.ToServerReplyContext
            For Each CF As LKPurchaseModel In SRLvc.ModelList
                'Don't add dupes - unless the list has been cleared...
                If (ClearList = False) AndAlso
                   (Me.VmList.Any(Function(E As PurchaseViewModel) E.PurchaseID = CF.PurchaseID)) Then Continue For

                'Create a new ViewModel and set everything as expected...
                Dim NewVM As PurchaseViewModel =
                    New PurchaseViewModel(Me, True, Nothing, New LKPurchaseViewModel With {.LKPurchaseModel = CF}, False)

                Await NewVM.InitialiseDataloadAsync()

            Next

        End Using

        Return New ServerReplyContext

    End Function

#End Region

End Class
