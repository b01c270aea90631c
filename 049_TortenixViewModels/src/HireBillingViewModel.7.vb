Imports Tortenix.Core.ViewModels

Partial Public Class HireBillingViewModel
   Inherits ListModifyItemBaseViewModel

#Region "class Lookups"

   Public Overrides Async Function LoadLookups() As Task(Of Boolean)

      If LookupsLoaded Then
         Return True
      End If 'If LookupsLoaded Then

      ' The flag is set before any await, so a call made while loading is under way returns True
      ' at once. A lookup that fails leaves an empty list and is not retried on later calls.
      LookupsLoaded = True

      'Load Our AcademicYear Lookups
      Dim academicYearProxy As New DataProxy.AcademicYearProxy
      ' ConfigureAwait(False) lets the code after this await, including the RaisePropertyChanged
      ' calls below, run off the calling context.
      Dim academicYearLRC = Await academicYearProxy.AcademicYearLookupAsync("", False).ConfigureAwait(False)
      Dim AcademicYearLK = New List(Of LKAcademicYearViewModel)
      If academicYearLRC.Success Then
         For Each lk In academicYearLRC.ModelList
            Dim lvm = New LKAcademicYearViewModel With {.LKAcademicYearModel = lk}
            AcademicYearLK.Add(lvm)
         Next lk
         Me.AcademicYearLK = AcademicYearLK
      Else
         Me.AcademicYearLK = New List(Of LKAcademicYearViewModel)
      End If 'If AcademicYearLRC.Success Then
      RaisePropertyChanged(NameOf(AvailableAcademicYearLK))
      RaisePropertyChanged(NameOf(AcademicYear_DisplayName))
      RaisePropertyChanged(NameOf(AcademicYear_DisplayName))

      'Load Our Bursary Lookups
      Dim bursaryProxy As New DataProxy.BursaryProxy
      Dim bursaryLRC = Await bursaryProxy.BursaryLookupAsync("", False).ConfigureAwait(False)
      Dim bursaryLK = New List(Of LKBursaryViewModel)
      If bursaryLRC.Success Then
         For Each lk In bursaryLRC.ModelList
            Dim lvm = New LKBursaryViewModel With {.LKBursaryModel = lk}
            bursaryLK.Add(lvm)
         Next lk
         Me.BursaryLK = bursaryLK
      Else
         Me.BursaryLK = New List(Of LKBursaryViewModel)
      End If 'If BursaryLRC.Success Then
      RaisePropertyChanged(NameOf(AvailableBursaryLK))
      RaisePropertyChanged("Bursary_DisplayName")
      RaisePropertyChanged(NameOf(Bursary1_DisplayName))
      RaisePropertyChanged(NameOf(Bursary2_DisplayName))

      'Load Our Remission Lookups
      Dim remissionProxy As New DataProxy.RemissionProxy
      Dim remissionLRC = Await remissionProxy.RemissionLookupAsync("", False).ConfigureAwait(False)
      Dim remissionLK = New List(Of LKRemissionViewModel)
      If remissionLRC.Success Then
         For Each lk In remissionLRC.ModelList
            Dim lvm = New LKRemissionViewModel With {.LKRemissionModel = lk}
            remissionLK.Add(lvm)
         Next lk
         Me.RemissionLK = remissionLK
      Else
         Me.RemissionLK = New List(Of LKRemissionViewModel)
      End If 'If RemissionLRC.Success Then
      RaisePropertyChanged(NameOf(AvailableRemissionLK))
      RaisePropertyChanged(NameOf(Remission_DisplayName))
      RaisePropertyChanged(NameOf(Remission_DisplayName))

      Return True

   End Function 'Public Overrides Async Function LoadLookups() As Task(Of Boolean)

#End Region 'class Lookups

   Public Async Function EnsureHireID_HireLKLoaded() As Task
      ' The item is fetched only when nothing is cached or the cached ID differs from HireID. The
      ' same ID reuses the cached item.
      If m_HireID_HireLK Is Nothing OrElse m_HireID_HireLK.ID <> Me.HireID Then
         Dim proxy = New DataProxy.HireProxy
         Dim hstRc = Await proxy.HireLookupItemAsync(Me.HireID, False)
         ' On failure the previously cached item, which may belong to another ID, stays in place.
         If Not hstRc.Success Then
            DisplayErrorMessage("Lookup Hire", hstRc.ErrorContext, Nothing)
            Return
         End If 'If Not hstRc.Success Then
         m_HireID_HireLK = New LKHireViewModel With {.LKHireModel = hstRc.Model}
         RaisePropertyChanged("HireID_HireLK")
         RaisePropertyChanged("HireID_DisplayName")
         LookupPopulated("HireID_HireLK")
      End If 'If m_HireID_HireLK Is Nothing OrElse m_HireID_HireLK.ID <> HireID Then
   End Function 'Public Async Function EnsureHireID_HireLKLoaded() As Task

   Public Async Function EnsurePackage_PackageLKLoaded() As Task
      ' When Package is empty, no lookup is made, because .Value throws on an empty
      ' Package. When an item is cached and Package is Nothing, nothing is fetched
      ' and the cached item is kept.
      If Me.Package.HasValue AndAlso (m_Package_PackageLK Is Nothing OrElse m_Package_PackageLK.ID <> Me.Package) Then
         Dim proxy = New DataProxy.PackageProxy
         Dim stdLKMR = Await proxy.PackageLookupItemAsync(Me.Package.Value, False)
         If Not stdLKMR.Success Then
            DisplayErrorMessage("Lookup Package", stdLKMR.ErrorContext, Nothing)
            Return
         End If 'If Not stdLKMR.Success Then
         m_Package_PackageLK = New LKPackageViewModel With {.LKPackageModel = stdLKMR.Model}
         RaisePropertyChanged("Package_PackageLK")
         RaisePropertyChanged("Package_DisplayName")
         LookupPopulated("Package_PackageLK")
      End If 'If m_Package_PackageLK Is Nothing OrElse m_Package_PackageLK.ID <> Package Then
   End Function 'Public Async Function EnsurePackage_PackageLKLoaded() As Task

   Public Async Function LoadDLInvoiceAsync() As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
      ' With no TransID, the collection is left untouched and a new ServerReplyContext is
      ' returned.
      If Me.TransID IsNot Nothing Then
         '***********************************************

         'Lookup the DL Invoice
         Me.DLInvoiceViewModelCollection = New DLInvoiceViewModelCollection(Me.ParentRecordCardViewModel, Me.ParentContainerViewModel, Me, True)
         ' The collection is replaced before the lookup. If the lookup fails, the new unloaded
         ' collection remains and no change is raised for it.
         Dim rc = Await Me.DLInvoiceViewModelCollection.GetLookupItem(Me.TransID.Value, False)
         If Not rc.Success Then
            DisplayErrorMessage("Load Main Invoice", rc.ErrorContext, Nothing)
            Return rc.ToServerReplyContext
         End If 'If Not rc.Success Then
         RaisePropertyChanged(NameOf(DLInvoiceViewModelCollection))
         RaisePropertyChanged(NameOf(InvoiceDetailVisible))
         '***********************************************
      End If 'If Me.TransID IsNot Nothing Then
      Return New Tortenix.Xperios.Core.ServerReplyContext
   End Function 'Public Async Function LoadDLInvoiceAsync() As Task(Of Tortenix.Xperios.Core.ServerReplyContext)

End Class 'Partial Public Class HireBillingViewModel
