' Drives a dialog that edits which study items are allocated to one study member by dragging rows
' between two grids. Rows move between the allocated grid (dgItems) and the available grid
' (dgItemsAvailable). The allocated rows live in the member's StudyMemberItemViewModelCollection,
' which receives a back-reference to this dialog in the constructor. The available rows are
' computed from the parent collection's study item list, minus whatever is currently allocated.
' Each drop that crosses between the grids updates object states, refreshes the collection,
' re-raises StudyItemUnallocatedList and the member's formatted totals, and marks the dialog
' modified.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class StudyMemberEditViewModel

    Inherits DialogViewModel

    Private m_ContainerName As String
    Private m_SelectedStudyItemViewModel As StudyItemViewModel

    Public Property ContainerName As String
        Get
            Return m_ContainerName
        End Get
        Set(value As String)
            If Me.ChangePropertyValue(Of String)(m_ContainerName, value, "") Then
                RaisePropertyChanged("ContainerName")
            End If
        End Set
    End Property
    Public ReadOnly Property PupilName As String
        Get
            ' First and last name are joined with a single space; a missing part leaves a leading
            ' or trailing space.
            Return $"{StudyMemberViewModel.FirstName} {StudyMemberViewModel.LastName}"
        End Get
    End Property
    ''' <summary>
    ''' Every computed getter in this class dereferences this property, so it must be non-Nothing
    ''' before any of them is read; the constructor sets it.
    ''' </summary>
    Property StudyMemberViewModel As StudyMemberViewModel

    Public ReadOnly Property StudyMemberItemViewModelCollection As StudyMemberItemViewModelCollection
        Get
            Return StudyMemberViewModel.StudyMemberItemViewModelCollection

        End Get
    End Property

    Public ReadOnly Property StudyMemberViewModelCollection As StudyMemberViewModelCollection
        Get
            Return StudyMemberViewModel.ParentCollection
        End Get
    End Property


    Public ReadOnly Property StudyItemUnallocatedList As IEnumerable(Of StudyItemViewModel)
        Get


            ' An item is unallocated when no row in the allocated filtered list has the same
            ' StudyItem; for example, with items A, B and C available and B allocated, the result
            ' is A and C.
            Dim StudyItemViewModelList = StudyMemberViewModelCollection.StudyItemViewModelCollection.VmList.Where(Function(x) Not StudyMemberItemViewModelCollection.VmFilteredList.Where(Function(S) S.StudyItem = x.StudyItem).Any)
            ' The query is rebuilt on every read and ordered by StudyItemType, so raising a change
            ' notification for this property is enough to refresh the available grid.
            Return StudyItemViewModelList.OrderBy(Function(x) x.StudyItemType)

        End Get
    End Property
    Public Property SelectedStudyItemViewModel As StudyItemViewModel
        Get
            Return m_SelectedStudyItemViewModel
        End Get
        Set(value As StudyItemViewModel)
            If Me.ChangePropertyValue(Of StudyItemViewModel)(m_SelectedStudyItemViewModel, value, "") Then
                RaisePropertyChanged("SelectedStudyItemViewModel")
            End If
        End Set
    End Property

#Region "Control Labels"
    Public ReadOnly Property Detail_Header As String
        Get
            Return "Detail"
        End Get
    End Property


    Public ReadOnly Property Narrative_ColLabel As String
        Get
            Return "Narrative"
        End Get
    End Property

    Public ReadOnly Property Cost_ColLabel As String
        Get
            Return "Cost"
        End Get
    End Property

    Public ReadOnly Property Bursary1_ColLabel As String
        Get
            Return "Bursary 1"
        End Get
    End Property

    Public ReadOnly Property Bursary2_ColLabel As String
        Get
            Return "Bursary 2"
        End Get
    End Property

    Public ReadOnly Property OtherDisc_ColLabel As String
        Get
            Return "Other Disc"
        End Get
    End Property

    Public ReadOnly Property SubTotal_ColLabel As String
        Get
            Return "SubTotal"
        End Get
    End Property

    Public ReadOnly Property VAT_ColLabel As String
        Get
            Return "VAT"
        End Get
    End Property

    Public ReadOnly Property Total_ColLabel As String
        Get
            Return "Total"
        End Get
    End Property
    Public ReadOnly Property StudyType_ColLabel As String
        Get
            Return "Type"
        End Get
    End Property

    Public ReadOnly Property StudyItem_ColLabel As String
        Get
            Return "Item"
        End Get
    End Property

    Public ReadOnly Property OtherDiscValue_ColLabel As String
        Get
            Return "Disc Amt"
        End Get
    End Property
    Public ReadOnly Property EditDetails_Label As String
        Get
            Return "Edit Details"
        End Get
    End Property
    Public ReadOnly Property DragAvailableItem_Label As String
        Get
            Return "To add drag Available Item to allocated list"
        End Get
    End Property

    Public ReadOnly Property DragAllocatedItem_Label As String
        Get
            Return "To remove drag Allocated item across to available Item"
        End Get
    End Property

    Public ReadOnly Property HelpToolTip_Label As String
        Get
            Return "Help"
        End Get
    End Property
#End Region

    Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, StudyMemberViewModel As StudyMemberViewModel)
        Me.SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.DialogName = "Edit Study Member Details"
        ' The window title is read from the parameter, because the StudyMemberViewModel property
        ' is not assigned until the next statement.
        ContainerName = StudyMemberViewModel.ActivityDsc

        Me.StudyMemberViewModel = StudyMemberViewModel
        ' This must follow the assignment above, because StudyMemberItemViewModelCollection is
        ' read through StudyMemberViewModel.
        Me.StudyMemberItemViewModelCollection.StudyMemberEditViewModel = Me
        ' Dragging is switched on here so that the drop handlers below can move rows between the
        ' two grids.
        Me.AllowDrag = True
        InitialiseViewModel()
    End Sub


    Public Overrides Function DropCanExecute(DropDetail As DropDetail) As Boolean
        Return MyBase.DropCanExecute(DropDetail)
    End Function


    Public Overrides Async Function DropExecuteAsync(DropDetail As DropDetail) As Task(Of Boolean)
        Select Case DropDetail.SourceName
            Case "dgItems"
                ' Dropping an allocated row back onto its own grid changes nothing but is still
                ' reported as handled.
                If DropDetail.DestinationName <> "dgItems" Then
                    Dim ItemViewModel As StudyMemberItemViewModel = DropDetail.DropData
                    ' A row that was only inserted during this edit is simply removed from the
                    ' list, while a stored row stays in the list marked for deletion.
                    If ItemViewModel.ObjectState = DataEnums.ObjectStateEnum.DataRowObjectState_Insert Then
                        StudyMemberItemViewModelCollection.VmList.Remove(ItemViewModel)
                    Else
                        ItemViewModel.ObjectState = DataEnums.ObjectStateEnum.DataRowObjectState_Delete
                    End If
                    RaisePropertyChanged("StudyItemUnallocatedList")
                    ' After the allocated list changes, the collection is refreshed and the
                    ' member's formatted totals are re-raised so the displayed charge and discount
                    ' follow the new rows.
                    StudyMemberItemViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.DataRowState_Modified)
                    StudyMemberViewModel.RaisePropertyChanged("TotalCharge_Formatted")
                    StudyMemberViewModel.RaisePropertyChanged("TotalDiscount_Formatted")
                    Me.Modified = True
                End If
                Return True

            Case "dgItemsAvailable"
                If DropDetail.DestinationName = "dgItems" Then
                    Dim ItemViewModel As StudyItemViewModel = DropDetail.DropData
                    ' A row for the same StudyItem may still be in VmList, for example after an
                    ' earlier drag removed a stored row by marking it deleted.
                    Dim ExistingItem = StudyMemberItemViewModelCollection.VmList.Where(Function(x) x.StudyItem = ItemViewModel.StudyItem).FirstOrDefault
                    If ExistingItem IsNot Nothing Then
                        ' Reusing the existing row by returning it to the Update state avoids
                        ' creating a second row for the same study item.
                        ExistingItem.ObjectState = DataEnums.ObjectStateEnum.DataRowObjectState_Update
                        ExistingItem.Calculate()
                    Else
                        ' A new allocation starts with the item's own cost and zero bursaries and
                        ' discount; Calculate then derives the row's figures from those values.
                        Dim ItemModel As New Models.StudyMemberItemModel With {.Bursary1Amt = 0, .Bursary2Amt = 0, .Cost = ItemViewModel.Cost, .Narrative = "", .Discount = 0, .StudyItem = ItemViewModel.StudyItem, .DiscountDsc = "", .StudyMember = StudyMemberViewModel.StudyMember}
                        ' The new row is constructed against the allocated collection; the refresh
                        ' below then updates the list that the grid shows.
                        ExistingItem = New StudyMemberItemViewModel(StudyMemberItemViewModelCollection, True, ItemModel, Nothing, False)
                        ExistingItem.Calculate()
                    End If

                    StudyMemberItemViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.DataRowState_Modified)

                    RaisePropertyChanged("StudyItemUnallocatedList")
                    StudyMemberViewModel.RaisePropertyChanged("TotalCharge_Formatted")
                    StudyMemberViewModel.RaisePropertyChanged("TotalDiscount_Formatted")
                    Me.Modified = True
                End If
                ' A row from the available grid dropped anywhere other than dgItems is ignored but
                ' still reported as handled.
                Return True
            Case Else
                ' Drops from any other source grid are left to the base dialog.
                Return Await MyBase.DropExecuteAsync(DropDetail)
        End Select
    End Function
End Class
