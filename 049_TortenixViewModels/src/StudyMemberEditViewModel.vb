' Drives a dialog for editing the items allocated to one study member. Allocated items appear in
' grid "dgItems" and unallocated ones in "dgItemsAvailable", and items move between the two by
' drag and drop. The constructor stores the names and the member view model, builds the toolbar
' and subscribes to the member's PropertyChanged, so any later change marks the dialog Modified.
' DropExecute adds, restores, deletes or marks items Removed. It then raises change notifications
' on both this view model and the member, so bound grids and the unallocated list re-read.
' OKToSave records confirmation in EditConfirmed.
Imports System
Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models


Public Class StudyMemberEditViewModel
  Inherits DialogWindowBaseViewModel


  ''' <summary>
  ''' Set to True only in OKToSave and never reset here, so callers can read it after the dialog
  ''' closes to see whether the edit was confirmed.
  ''' </summary>
  Public Property EditConfirmed As Boolean

  Private m_ContainerName As String

  Private m_PupilName As String
  Private m_StudyMemberViewModel As StudyMemberViewModel

  Private m_SelectedStudyItemViewModel As StudyItemViewModel


  Public Property ContainerName As String
    Get
      Return Me.m_ContainerName
    End Get
    Set
      ' PropertyChanged is raised only when ChangePropertyValue reports True. The other setters
      ' follow the same pattern.
      If Me.ChangePropertyValue(Of String)(Me.m_ContainerName, Value, "") Then
        Me.RaisePropertyChanged("ContainerName")
      End If
    End Set
  End Property

  Public Property PupilName As String
    Get
      Return Me.m_PupilName
    End Get
    Set
      If Me.ChangePropertyValue(Of String)(Me.m_PupilName, Value, "") Then
        Me.RaisePropertyChanged("PupilName")
      End If
    End Set
  End Property


  Public Property StudyMemberViewModel As StudyMemberViewModel
    Get
      Return Me.m_StudyMemberViewModel
    End Get
    Set
      If Me.ChangePropertyValue(Of StudyMemberViewModel)(Me.m_StudyMemberViewModel, Value, "") Then
        Me.RaisePropertyChanged("StudyMemberViewModel")
      End If
    End Set
  End Property

 
  ''' <summary>
  ''' Reads through StudyMemberViewModel on every access, so it needs that property set. The
  ''' parameterless constructor leaves it Nothing.
  ''' </summary>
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


  ''' <summary>
  ''' Rebuilt on every read, and DropExecute raises PropertyChanged under this name so bindings
  ''' fetch a fresh list after each drop.
  ''' </summary>
  Public ReadOnly Property StudyItemUnallocatedList As IEnumerable(Of StudyItemViewModel)
    Get
      ' Keeps the parent collection's study items whose StudyItem matches no entry in the member's
      ' vmFilteredList, ordered by StudyItemType. For example, parent items A, B and C with B
      ' filtered as allocated give A and C. The query is lazy and is evaluated when the list is
      ' enumerated.
      Dim UnallocatedItemList = From x In StudyMemberViewModelCollection.StudyItemViewModelCollection.vmList
                                Where Not StudyMemberItemViewModelCollection.vmFilteredList.Where(Function(S) S.StudyItem = x.StudyItem).Any
                                Order By x.StudyItemType


      Return UnallocatedItemList

    End Get
  End Property

  Public Property SelectedStudyItemViewModel As StudyItemViewModel
    Get
      Return Me.m_SelectedStudyItemViewModel
    End Get
    Set(ByVal value As StudyItemViewModel)
      If Me.ChangePropertyValue(Of StudyItemViewModel)(Me.m_SelectedStudyItemViewModel, value, "") Then
        Me.RaisePropertyChanged("SelectedStudyItemViewModel")

      End If
    End Set
  End Property



  Public ReadOnly Property ChargeDetails_Header As String
    Get
      Return "Charge Details"
    End Get
  End Property

  Public ReadOnly Property Detail_Header As String
    Get
      Return "Detail"
    End Get
  End Property

  ''' <summary>
  ''' Used by the design-mode instance. StudyMemberViewModel stays Nothing, so the collection-backed
  ''' properties cannot be read.
  ''' </summary>
  Public Sub New()

    MyBase.New()
    HelpPopupEnabled = True
  End Sub

  Public Sub New(ContainerName As String, PupilName As String, StudyMemberViewModel As StudyMemberViewModel)
    MyBase.New()

    Me.DialogName = "Edit Study Member Details"
    Me.ContainerName = ContainerName
    Me.PupilName = PupilName

    Me.WindowIcon = "M3.3997434,22.001989L7.9999695,26.764826 7.9999695,22.001989z M16.362266,16.640196L16.129938,16.869006 15.510936,20.33301 18.937945,19.346009 19.062141,19.223697z M5.0069956,12L15.000996,12 15.000996,14 5.0069956,14z M23.762037,9.3524799L17.787971,15.23608 20.487872,17.819603 26.379948,12.016942z M5.0069998,8L16.999958,8 16.999958,10 5.0069998,10z M26.498966,6.6569958L25.186848,7.9492459 27.804781,10.613731 29.152973,9.2859983z M5.0070003,4L16.999958,4 16.999958,6 5.0070003,6z M2.8839929,2C2.6389937,2 2.4119945,2.0930004 2.2429948,2.2620001 2.0859954,2.4189997 1.9999957,2.625 1.9999955,2.842L2.033838,20.001986 9.999958,20.001986 9.999958,28 19.113941,28C19.60094,28,19.996939,27.623,19.996939,27.16L19.996939,21.110278 19.979948,21.12701 12.976929,23.146012 14.273932,15.890005 19.996939,10.254055 19.996939,2.8400002C19.996939,2.3769999,19.60094,2,19.113941,2z M2.8839929,0L19.113941,0C20.703936,0,21.996931,1.2740002,21.996931,2.8400002L21.996931,8.2844851 26.502966,3.8469934 31.999981,9.2899985 21.996931,19.140739 21.996931,27.16C21.996931,28.726,20.703936,30,19.113941,30L8.3439753,30 0.037002087,21.399 2.3841858E-06,2.8459997C-0.00099802017,2.0939999 0.29300117,1.3850002 0.82699966,0.84899998 1.3739977,0.30200005 2.1039953,0 2.8839929,0z"

    ' Must be assigned before the check below, because StudyMemberItemViewModelCollection reads
    ' through this property.
    Me.StudyMemberViewModel = StudyMemberViewModel

    DefineMenuToolBar()

    If Not Me.StudyMemberItemViewModelCollection.CurrentListViewModel Is Nothing Then
      Me.StudyMemberItemViewModelCollection.CurrentListViewModel.RaisePropertyChanged("OtherDiscount") 'Trigger to populate the columns for the grid
    End If

    Me.AllowDrag = True

    ' Subscribed last, so change events raised earlier in construction do not mark the dialog
    ' Modified. The handler is not removed anywhere in this class.
    AddHandler StudyMemberViewModel.PropertyChanged, AddressOf StudyMemberViewModel_PropertyChanged

  End Sub

  ''' <summary>
  ''' Reacts to any property name, so every change on the member marks the dialog Modified and
  ''' refreshes the toolbar.
  ''' </summary>
  Private Sub StudyMemberViewModel_PropertyChanged(ByVal Sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
    Me.Modified = True
    RefreshToolBar()
  End Sub

  ''' <summary>
  ''' Performs no validation and always allows the save.
  ''' </summary>
  Protected Overrides Function OKToSave() As Boolean

    EditConfirmed = True
    Return True
  End Function


  Public Overrides Function DropCanExecute(DropDetail As DropDetail) As Boolean

    Return MyBase.DropCanExecute(DropDetail)

  End Function


  Public Overrides Sub DropExecute(DropDetail As DropDetail)
    ' Dispatches on the grid the drag started from. Drops from any other source do nothing.
    Select Case DropDetail.SourceName
      Case "dgItems" 'This is moving within the grid to another grid
        ' A drop that starts and ends inside dgItems changes nothing.
        If DropDetail.DestinationName <> "dgItems" Then
          'Changing the charge status to REMOVED in the EduHealthMember Item
          Dim StudyMemberItemViewModel As StudyMemberItemViewModel = CType(DropDetail.DropData, StudyMemberItemViewModel)

          ' Template items have no saved record, so they leave vmList entirely. Saved items stay
          ' in the list with the Removed state.
          If StudyMemberItemViewModel.ObjectState = DataEnums.ObjectStateEnum.Template Then
            'If the item is just a template that was never saved, delete it
            Me.StudyMemberItemViewModelCollection.vmList.Remove(StudyMemberItemViewModel)
          Else
            'Otherwise maek it as removed so it can be ignored in future processing
            StudyMemberItemViewModel.ObjectState = DataEnums.ObjectStateEnum.Removed
          End If

          ' Both grids are bound to these names, so each must be re-notified for the moved item to
          ' appear in its new grid.
          Me.RaisePropertyChanged("StudyMemberItemViewModelCollection")
          Me.RaisePropertyChanged("StudyItemUnallocatedList")

          StudyMemberViewModel.RaisePropertyChanged("StudyMemberItemViewModelCollection")

          Me.Modified = True
        End If

      Case "dgItemsAvailable"
        Select Case DropDetail.DestinationName
          ' Only drops onto dgItems act. Other destinations are ignored.
          Case "dgItems"

            ' CType throws if the dropped data is not a StudyItemViewModel.
            Dim StudyItemViewModel As StudyItemViewModel = CType(DropDetail.DropData, StudyItemViewModel)

            ' Searches vmList rather than the filtered list, so an entry earlier marked Removed
            ' for the same study item is found and reused instead of duplicated.
            Dim EMemberItemViewModel As StudyMemberItemViewModel = (From x In Me.StudyMemberItemViewModelCollection.vmList Where x.StudyItem = StudyItemViewModel.StudyItem).FirstOrDefault

            If EMemberItemViewModel Is Nothing Then
              'Since the EduHealthMemberItem does not exist, we have to add it as new
              Dim EMemberItem As New StudyMemberItemModel With {
                .Bursary1Amt = 0, .Bursary2Amt = 0, .Cost = StudyItemViewModel.Cost, .GoodsValue = StudyItemViewModel.Cost,
                .Narrative = "", .OtherDiscount = 0, .StudyItem = StudyItemViewModel.StudyItem, .OtherDiscountDsc = "",
                .StudyMember = StudyMemberViewModel.StudyMember, .VATValue = 0
              }

              Me.StudyMemberItemViewModelCollection.Add(EMemberItem)

            Else
              'Since the EduHealthMemberItem already exists, we just have to restore it in case it was previously removed
              EMemberItemViewModel.ObjectState = DataEnums.ObjectStateEnum.Updated
            End If

            Me.RaisePropertyChanged("StudyMemberItemViewModelCollection")
            Me.RaisePropertyChanged("StudyItemUnallocatedList")

            StudyMemberViewModel.RaisePropertyChanged("StudyMemberItemViewModelCollection")
            Me.Modified = True
        End Select
    End Select

  End Sub


  ''' <summary>
  ''' ControlName is ignored, so every control gets the same help text.
  ''' </summary>
  Public Overrides Function GetHelpText(ControlName As String) As String
    Dim HelpText As String = "To alter any Study Item, select it and alter the values displayed below.  To remove an Item simply drag it off the grid.  To add a an item drag it from the available items  "

    Return HelpText


  End Function

  ''' <summary>
  ''' Builds a new instance on each read, using the parameterless constructor and placeholder text.
  ''' StudyMemberViewModel stays Nothing.
  ''' </summary>
  Public Shared ReadOnly Property StudyMemberEditViewModel_DesignMode As StudyMemberEditViewModel
    Get

      Dim StudyMemberEditViewModel As New StudyMemberEditViewModel() With {
          .ContainerName = "(Container Name)",
          .DialogName = "(Dialog Name)",
          .PupilName = "(Pupil Name)"
        }

      Return StudyMemberEditViewModel

    End Get

  End Property


End Class
