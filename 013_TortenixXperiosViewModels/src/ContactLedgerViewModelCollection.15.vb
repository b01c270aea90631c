' Loads twelve lookup lists for a collection of contact ledger view models, at most once per
' successful run, by awaiting a data proxy for each lookup type in turn. Each returned model is
' wrapped in its lookup view model, the finished list is stored on a property, and
' property-changed notifications are raised for the bound names that depend on it. A failed proxy
' response leaves an empty list, never Nothing. LookupsLoaded gates the whole method and is set
' only after the last list is stored.
Imports System.ComponentModel.DataAnnotations
Imports Tortenix.Xperios.Models

Partial Public Class ContactLedgerViewModelCollection
    Inherits ListBaseViewModelCollection(Of IContactLedgerViewModel)
    Implements IContactLedgerViewModelCollection

#Region " Methods "


    ''' <summary>
    ''' The result is True on the early exit and after a full load; no path in this method returns
    ''' False. Lookups run one after another, each Await finishing before the next proxy is created.
    ''' There is no Try block, so an exception from any proxy propagates out and LookupsLoaded stays
    ''' False, and the next call reloads every list from the start.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean) Implements IContactLedgerViewModelCollection.LoadLookupsAsync
        ' Once every lookup has been stored and the flag set, later calls skip all proxy work and
        ' report success at once.
        If Me.LookupsLoaded = True Then Return True

        ' load lookups
        Dim lResponse1 = Await New DataProxy.VATCodeProxy(Me.UseMaster, False).VATCodeLookupAsync("")
        ' The list is filled locally and assigned only when complete, so the property is replaced
        ' in one step rather than growing item by item while bound.
        Dim lViewModelCollection1 As New List(Of LKVATCodeViewModel)
        If lResponse1.Success = True Then
            For Each lModel In lResponse1.ModelList
                lViewModelCollection1.Add(New LKVATCodeViewModel With {.LKVATCodeModel = lModel})
            Next
            ' ModelList is read only when Success is True; a failed response never has its
            ' ModelList enumerated.
            Me.VATCodeLK = lViewModelCollection1
        Else
            ' On failure an empty list is assigned, so anything reading VATCodeLK can enumerate it
            ' without a null check.
            Me.VATCodeLK = New List(Of LKVATCodeViewModel)
        End If
        ' Raised after the assignment so listeners see the new list. For this and the next eight
        ' lookups the LK property's own name is not raised, only its Available and display names.
        Me.RaisePropertyChanged("AvailableVATCodeLK")
        Me.RaisePropertyChanged("VATCode_DisplayName")

        ' load lookups
        Dim lResponse2 = Await New DataProxy.SubsidyProxy(Me.UseMaster, False).SubsidyLookupAsync("")
        Dim lViewModelCollection2 As New List(Of LKSubsidyViewModel)
        If lResponse2.Success = True Then
            For Each lModel In lResponse2.ModelList
                lViewModelCollection2.Add(New LKSubsidyViewModel With {.LKSubsidyModel = lModel})
            Next
            Me.SubsidyLK = lViewModelCollection2
        Else
            Me.SubsidyLK = New List(Of LKSubsidyViewModel)
        End If
        Me.RaisePropertyChanged("AvailableSubsidyLK")
        Me.RaisePropertyChanged("Subsidy_DisplayName")

        ' load lookups
        Dim lResponse3 = Await New DataProxy.BursaryProxy(Me.UseMaster, False).BursaryLookupAsync("")
        Dim lViewModelCollection3 As New List(Of LKBursaryViewModel)
        If lResponse3.Success = True Then
            For Each lModel In lResponse3.ModelList
                lViewModelCollection3.Add(New LKBursaryViewModel With {.LKBursaryModel = lModel})
            Next
            Me.BursaryLK = lViewModelCollection3
        Else
            Me.BursaryLK = New List(Of LKBursaryViewModel)
        End If
        Me.RaisePropertyChanged("AvailableBursaryLK")
        Me.RaisePropertyChanged("Bursary_DisplayName")
        ' One lookup can feed several display names: the bursary list notifies Bursary, Bursary1
        ' and Bursary2 display names.
        Me.RaisePropertyChanged("Bursary1_DisplayName")
        Me.RaisePropertyChanged("Bursary2_DisplayName")

        ' load lookups
        Dim lResponse4 = Await New DataProxy.RemissionProxy(Me.UseMaster, False).RemissionLookupAsync("")
        Dim lViewModelCollection4 As New List(Of LKRemissionViewModel)
        If lResponse4.Success = True Then
            For Each lModel In lResponse4.ModelList
                lViewModelCollection4.Add(New LKRemissionViewModel With {.LKRemissionModel = lModel})
            Next
            Me.RemissionLK = lViewModelCollection4
        Else
            Me.RemissionLK = New List(Of LKRemissionViewModel)
        End If
        Me.RaisePropertyChanged("AvailableRemissionLK")
        Me.RaisePropertyChanged("Remission_DisplayName")

        ' load lookups
        Dim lResponse5 = Await New DataProxy.DiscountCodeProxy(Me.UseMaster, False).DiscountCodeLookupAsync("")
        Dim lViewModelCollection5 As New List(Of LKDiscountCodeViewModel)
        If lResponse5.Success = True Then
            For Each lModel In lResponse5.ModelList
                lViewModelCollection5.Add(New LKDiscountCodeViewModel With {.LKDiscountCodeModel = lModel})
            Next
            Me.DiscountCodeLK = lViewModelCollection5
        Else
            Me.DiscountCodeLK = New List(Of LKDiscountCodeViewModel)
        End If
        Me.RaisePropertyChanged("AvailableDiscountCodeLK")
        Me.RaisePropertyChanged("DiscountCode_DisplayName")
        ' The discount code list notifies both the DiscountCode and DiscountCodeID display names.
        Me.RaisePropertyChanged("DiscountCodeID_DisplayName")

        ' load lookups
        Dim lResponse6 = Await New DataProxy.LedgerCodeProxy(Me.UseMaster, False).LedgerCodeLookupAsync("")
        Dim lViewModelCollection6 As New List(Of LKLedgerCodeViewModel)
        If lResponse6.Success = True Then
            For Each lModel In lResponse6.ModelList
                lViewModelCollection6.Add(New LKLedgerCodeViewModel With {.LKLedgerCodeModel = lModel})
            Next
            Me.LedgerCodeLK = lViewModelCollection6
        Else
            Me.LedgerCodeLK = New List(Of LKLedgerCodeViewModel)
        End If
        Me.RaisePropertyChanged("AvailableLedgerCodeLK")
        Me.RaisePropertyChanged("LedgerCode_DisplayName")

        ' load lookups
        Dim lResponse7 = Await New DataProxy.UserProxy(Me.UseMaster, False).UserLookupAsync("")
        Dim lViewModelCollection7 As New List(Of LKUserViewModel)
        If lResponse7.Success = True Then
            For Each lModel In lResponse7.ModelList
                lViewModelCollection7.Add(New LKUserViewModel With {.LKUserModel = lModel})
            Next
            Me.UserLK = lViewModelCollection7
        Else
            Me.UserLK = New List(Of LKUserViewModel)
        End If
        Me.RaisePropertyChanged("AvailableUserLK")
        Me.RaisePropertyChanged("User_DisplayName")
        ' The user list also backs the CreatedBy and AuthorisedBy display names, so all three are
        ' refreshed together.
        Me.RaisePropertyChanged("CreatedBy_DisplayName")
        Me.RaisePropertyChanged("AuthorisedBy_DisplayName")

        ' load lookups
        Dim lResponse8 = Await New DataProxy.ServiceTypeProxy(Me.UseMaster, False).ServiceTypeLookupAsync("")
        Dim lViewModelCollection8 As New List(Of LKServiceTypeViewModel)
        If lResponse8.Success = True Then
            For Each lModel In lResponse8.ModelList
                lViewModelCollection8.Add(New LKServiceTypeViewModel With {.LKServiceTypeModel = lModel})
            Next
            Me.ServiceTypeLK = lViewModelCollection8
        Else
            Me.ServiceTypeLK = New List(Of LKServiceTypeViewModel)
        End If
        Me.RaisePropertyChanged("AvailableServiceTypeLK")
        Me.RaisePropertyChanged("ServiceType_DisplayName")

        ' load lookups
        Dim lResponse9 = Await New DataProxy.ActivityRateProxy(Me.UseMaster, False).ActivityRateLookupAsync("")
        Dim lViewModelCollection9 As New List(Of LKActivityRateViewModel)
        If lResponse9.Success = True Then
            For Each lModel In lResponse9.ModelList
                lViewModelCollection9.Add(New LKActivityRateViewModel With {.LKActivityRateModel = lModel})
            Next
            Me.ActivityRateLK = lViewModelCollection9
        Else
            Me.ActivityRateLK = New List(Of LKActivityRateViewModel)
        End If
        Me.RaisePropertyChanged("AvailableActivityRateLK")
        Me.RaisePropertyChanged("ActivityRate_DisplayName")

        ' load lookups
        Dim lResponse10 = Await New DataProxy.AcademicYearProxy().AcademicYearLookupAsync("")
        If lResponse10.Success = True Then
            Dim lViewModelCollection10 = New List(Of LKAcademicYearViewModel)
            For Each lModel In lResponse10.ModelList
                lViewModelCollection10.Add(New LKAcademicYearViewModel With {.LKAcademicYearModel = lModel})
            Next
            Me.AcademicYearLK = lViewModelCollection10
        Else
            Me.AcademicYearLK = New List(Of LKAcademicYearViewModel)
        End If
        ' For these last three lookups the LK property name itself is raised as well as its
        ' Available name, and no display names are raised.
        Me.RaisePropertyChanged("AcademicYearLK")
        Me.RaisePropertyChanged("AvailableAcademicYearLK")

        ' load lookups
        Dim lResponse11 = Await New DataProxy.AcademicYearTermProxy().AcademicYearTermLookupAsync("")
        If lResponse11.Success = True Then
            Dim lViewModelCollection11 = New List(Of LKAcademicYearTermViewModel)
            For Each lModel In lResponse11.ModelList
                lViewModelCollection11.Add(New LKAcademicYearTermViewModel With {.LKAcademicYearTermModel = lModel})
            Next
            Me.AcademicYearTermLK = lViewModelCollection11
        Else
            Me.AcademicYearTermLK = New List(Of LKAcademicYearTermViewModel)
        End If
        ' Same pattern as the academic year load: a failed response yields an empty
        ' AcademicYearTermLK, then both names are raised.
        Me.RaisePropertyChanged("AcademicYearTermLK")
        Me.RaisePropertyChanged("AvailableAcademicYearTermLK")

        ' load lookups
        Dim lResponse12 = Await New DataProxy.CreditReasonProxy().CreditReasonLookupAsync("")
        If lResponse12.Success = True Then
            Dim lViewModelCollection12 = New List(Of LKCreditReasonViewModel)
            For Each lModel In lResponse12.ModelList
                lViewModelCollection12.Add(New LKCreditReasonViewModel With {.LKCreditReasonModel = lModel})
            Next
            Me.CreditReasonLK = lViewModelCollection12
        Else
            Me.CreditReasonLK = New List(Of LKCreditReasonViewModel)
        End If
        ' This is the last list loaded; its notifications go out before the flag is set.
        Me.RaisePropertyChanged("CreditReasonLK")
        Me.RaisePropertyChanged("AvailableCreditReasonLK")

        ' Setting the flag only after all twelve assignments means a partial load never counts as
        ' loaded.
        Me.LookupsLoaded = True

        ' Returned even if some or all proxy responses failed, because failures are turned into
        ' empty lists rather than reported to the caller.
        Return True
    End Function

#End Region

End Class
