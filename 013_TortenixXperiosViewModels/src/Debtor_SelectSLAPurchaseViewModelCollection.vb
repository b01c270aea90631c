' Loads a debtor's SLA purchase rows for a school, academic year and financial year into view
' models, then regroups the filtered rows into per-purchase and per-term summaries for display.
' GetItemsAsync fetches through DebtorProxy and passes the reply to LoadListAsync, which rebuilds
' VmList and refreshes the collection. BuildByYearStructure and BuildByTermStructure read
' VmFilteredList, so they give current groups only when called after a load. The _ColLabel
' properties supply localised column headings.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class Debtor_SelectSLAPurchaseViewModelCollection
    Inherits ListBaseViewModelCollection(Of Debtor_SelectSLAPurchaseViewModel)

    Public Sub New()

        Me.IsDependancyViewModel = False

        Call InitialiseViewModel()

    End Sub

    Public Sub New(RootViewModel As IUpdateableViewModel,
                   ParentViewModel As IUpdateableViewModel)

        ' The root and parent are set before InitialiseViewModel runs, so they are in place when
        ' it does.
        Call SetRootViewModel(RootViewModel)

        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = False

        Call InitialiseViewModel()

    End Sub

    Public Function Add(Debtor_SelectSLAPurchaseModel As Debtor_SelectSLAPurchaseModel) As Debtor_SelectSLAPurchaseViewModel

        Dim Debtor_SelectSLAPurchaseViewModel As Debtor_SelectSLAPurchaseViewModel

        ' The view model is bound to this collection and wraps the given model, and the new
        ' instance is returned to the caller.
        Debtor_SelectSLAPurchaseViewModel = New Debtor_SelectSLAPurchaseViewModel(Me, True) With {.ItemModel = Debtor_SelectSLAPurchaseModel}

        Return Debtor_SelectSLAPurchaseViewModel

    End Function

    Public Property DebtorSLAPurchaseByYearList As List(Of DebtorSLAPurchaseYear)
    Public Property DebtorSLAPurchaseByTermList As List(Of DebtorSLAPurchaseTerm)

    ''' <summary>
    ''' Sorts by academic year, then term, each time it is read. It yields Nothing until
    ''' BuildByTermStructure has filled the list.
    ''' </summary>
    Public ReadOnly Property DebtorSLAPurchaseByTermList_Sorted As IEnumerable(Of DebtorSLAPurchaseTerm)
        Get
            If DebtorSLAPurchaseByTermList IsNot Nothing Then
                Return DebtorSLAPurchaseByTermList _
                .OrderBy(Function(x) x.AcademicYearNo) _
                .ThenBy(Function(x) x.TermNo)
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public Property TotalCost As Decimal
    Public ReadOnly Property ResourceGroupDsc_ColLabel As String
        Get
            ' Each column label looks up a language key, with the English text as the fallback.
            Return XperiosLanguage.GetLanguageString("ResourceGroup", "Resource Group")
        End Get
    End Property
    Public ReadOnly Property TotalCost_ColLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("TotalCost", "Total Cost")
        End Get
    End Property
    Public ReadOnly Property Cost_ColLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("Cost", "Cost")
        End Get
    End Property
    Public ReadOnly Property PurchaseID_ColLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("PurchaseID", "PurchaseID")
        End Get
    End Property

    Public ReadOnly Property Quantity_ColLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("Quantity", "Quantity")
        End Get
    End Property

    Public ReadOnly Property AcademicYearTermDsc_ColLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("AcademicYearTerm", "Term")
        End Get
    End Property
    Public ReadOnly Property AcademicYearNo_ColLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("AcademicYearNo", "Academic Year")
        End Get
    End Property
    Public ReadOnly Property FinancialYearNo_ColLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("FinancialYearNo", "Financial Year")
        End Get
    End Property

    ''' <summary>
    ''' Starts a new purchase group each time PurchaseID differs from the previous row, which relies
    ''' on the PurchaseID sort.
    ''' </summary>
    Public Sub BuildByYearStructure()

        Me.DebtorSLAPurchaseByYearList = New List(Of DebtorSLAPurchaseYear)

        Dim LastPurchaseID As Guid = Nothing
        Dim CurrentDebtorSLAPurchaseYear As DebtorSLAPurchaseYear = Nothing

        For Each Item In VmFilteredList.OrderBy(Function(x) x.PurchaseID).ThenBy(Function(x) x.TermNo)

            If LastPurchaseID <> Item.PurchaseID Then

                LastPurchaseID = Item.PurchaseID
                ' ResourceGroup.Value throws if the first row of a purchase has no resource group.
                CurrentDebtorSLAPurchaseYear = New DebtorSLAPurchaseYear() With {.PurchaseID = Item.PurchaseID,
                                                                                 .ResourceGroup = Item.ResourceGroup.Value,
                                                                                 .ResourceGroupDsc = Item.ResourceGroupDsc,
                                                                                 .Quantity = 0,
                                                                                 .TotalCost = 0D,
                                                                                 .DebtorSLAPurchaseTermList = New List(Of Debtor_SelectSLAPurchaseViewModel)}

                Me.DebtorSLAPurchaseByYearList.Add(CurrentDebtorSLAPurchaseYear)

            End If

            With CurrentDebtorSLAPurchaseYear
                ' Cost is summed over the purchase's rows. Quantity is overwritten on each row, so
                ' the group keeps the last term's value. Rows costing 10 in term 1 and 15 in term
                ' 2, with quantities 3 and 4, give TotalCost 25 and Quantity 4.
                .TotalCost += Item.Cost
                .Quantity = Item.Quantity
                .DebtorSLAPurchaseTermList.Add(Item)
            End With

        Next

    End Sub

    ''' <summary>
    ''' Groups rows by AcademicYearTerm in academic year and term order. A new group starts only
    ''' when the term changes from the previous row, so equal terms that are not adjacent in this
    ''' order form separate groups.
    ''' </summary>
    Public Sub BuildByTermStructure()

        Dim CurrentDebtorSLAPurchaseTerm As DebtorSLAPurchaseTerm
        Me.DebtorSLAPurchaseByTermList = New List(Of DebtorSLAPurchaseTerm)

        CurrentDebtorSLAPurchaseTerm = Nothing
        For Each Item In VmFilteredList.OrderBy(Function(x) x.AcademicYearNo).ThenBy(Function(x) x.TermNo)

            ' A direct <> on two nullable Guids yields Nothing when either is Nothing, which
            ' OrElse treats as False. The HasValue test catches a row whose term is set where the
            ' group's is not, or the reverse. Rows with no term share a group.
            If CurrentDebtorSLAPurchaseTerm Is Nothing OrElse
               CurrentDebtorSLAPurchaseTerm.AcademicYearTerm.HasValue <> Item.AcademicYearTerm.HasValue OrElse
               CurrentDebtorSLAPurchaseTerm.AcademicYearTerm <> Item.AcademicYearTerm Then

                CurrentDebtorSLAPurchaseTerm = New DebtorSLAPurchaseTerm With {.AcademicYearTerm = Item.AcademicYearTerm,
                                                                               .AcademicYearNo = Item.AcademicYearNo,
                                                                               .FinancialYearNo = Item.FinancialYearNo,
                                                                               .AcademicYearTermDsc = Item.AcademicYearTermDsc,
                                                                               .TermNo = Item.TermNo.Value,
                                                                               .TotalCost = 0,
                                                                               .Debtor_SelectSLAPurchaseViewModelList = New List(Of Debtor_SelectSLAPurchaseViewModel)}

                Me.DebtorSLAPurchaseByTermList.Add(CurrentDebtorSLAPurchaseTerm)

            End If

            With CurrentDebtorSLAPurchaseTerm
                .TotalCost += Item.Cost
                .Debtor_SelectSLAPurchaseViewModelList.Add(Item)
            End With

        Next

    End Sub

    Public Async Function GetItemsAsync(SchoolID As Guid,
                                        AcademicYear As Guid,
                                        FinancialYear As Integer) As Task(Of ServerModelListReplyContext(Of Debtor_SelectSLAPurchaseModel))

        Dim ServerReply As ServerModelListReplyContext(Of Debtor_SelectSLAPurchaseModel)

        ' UseMaster is passed to the proxy unchanged.
        ServerReply = Await New DebtorProxy(UseMaster, False) _
                            .SelectSLAPurchaseAsync(SchoolID:=SchoolID,
                                               AcademicYear:=AcademicYear,
                                               FinancialYear:=FinancialYear)

        ' The reply is returned after loading, so the caller can check Success or read its
        ' messages.
        Await LoadListAsync(ServerReply:=ServerReply)

        Return ServerReply

    End Function

    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of Debtor_SelectSLAPurchaseModel)) As Task

        ' On a failed reply the existing VmList is kept as it is.
        If ServerReply.Success = True Then

            Call Me.VmList.Clear()

            For Each Model As Debtor_SelectSLAPurchaseModel In ServerReply.ModelList

                Dim VM As Debtor_SelectSLAPurchaseViewModel

                VM = New Debtor_SelectSLAPurchaseViewModel(Me, True) With {.ItemModel = Model}

                ' Each view model's data load is awaited in turn, so rows load one after another.
                Await VM.InitialiseDataloadAsync()

            Next

            Call RaisePropertyChanged(NameOf(VmList))

        End If

        ' Runs whether or not the reply succeeded, and selects the first record.
        Call RefreshCollectionList(SetCurrentRecord:=SetCurrentRecordEnum.First)

    End Function

End Class
