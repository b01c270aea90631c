' A view model for one invoice item. It exposes the invoice fields, each with checked, visible,
' tooltip, label and formatted companion properties, and it owns a collection of invoice line view
' models. Getters read from ItemModel when one is loaded and from the lookup view model otherwise.
' Setters write into ItemModel, set the Modified flags on this item and, when attached, on the
' parent collection, then pass the old value to PropertyModified. The constructors must assign
' ParentCollection, ItemModel and LKViewModel before ViewModelInitialisation runs, because that
' step builds the line collection from the parent's record card and container. Debtor details load
' in the background on first read and are announced through property-change notifications.
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Core.DataProxy
Imports Tortenix.Core.Security
Imports Tortenix.Models
Imports Tortenix.Core
Imports Zendevio.ViewModels
Imports Tortenix.Core.ViewModels

''' <summary>
''' This is a Entity View Model Class for <see cref="DLInvoiceModel"/> which is generated from GenerateLookupCollectionsAndListItemViewModels.tt
''' </summary>
Partial Public Class DLInvoiceViewModel
    Inherits ListModifyItemBaseViewModel


#Region " Properties "

    ''' <summary>
    ''' The checked state has no backing field; it is True exactly when AcademicYear holds a value.
    ''' </summary>
    Public Property AcademicYear_IsChecked As Boolean
        Get
            Return AcademicYear.HasValue
        End Get
        Set(value As Boolean)
            ' The previous checked state is captured before any change, so PropertyModified
            ' receives the old value; for example, unchecking a set year reports True as the old
            ' value.
            Dim hasValue As Boolean = AcademicYear.HasValue
            If value = False Then
                AcademicYear = Nothing
            Else
                ' Checking needs at least one available year. With none, a message is shown and
                ' AcademicYear stays empty, so the getter still returns False.
                If AvailableAcademicYearLK Is Nothing OrElse AvailableAcademicYearLK.Count = 0 Then
                    BaseViewModel.DisplayMessage("Select " & AcademicYear_Label, "No '" & AcademicYear_Label & "s' found. Please close this form and define at least one '" & AcademicYear_Label & "' in order to select this option")
                Else
                    ' The first entry of the available list, whether from GetAvailableLK or the
                    ' non-archived entries, becomes the initial selection.
                    AcademicYear_AcademicYearLK = AvailableAcademicYearLK(0)
                    Me.RaisePropertyChanged("AcademicYear_AcademicYearLK")
                End If
            End If
            ' These notifications are raised on every path, including a check that found no years,
            ' so bound controls re-read the getter and show the real state.
            Me.RaisePropertyChanged("AcademicYear_IsChecked")
            Me.RaisePropertyChanged("AcademicYear_Visible")
            PropertyModified(Of Boolean)("AcademicYear_IsChecked", hasValue)
        End Set
    End Property


    Public ReadOnly Property AcademicYear_Visible As Boolean
        Get
            ' The user code decides visibility. LookupDependsOnViewMode hides the field only in
            ' View mode while AcademicYear is empty, and any unlisted enum value hides it.
            Select Case UserCodeCheckVisibility("AcademicYear")
                Case CheckVisibilityEnum.LookupReturnsFalse
                    Return False
                Case CheckVisibilityEnum.LookupReturnsTrue
                    Return True
                Case CheckVisibilityEnum.LookupDependsOnViewMode
                    If ViewMode = ViewModeEnum.View Then
                        If AcademicYear Is Nothing Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AcademicYear_ToolTip As String
        Get
            Dim UserTip As String = UserDefinedToolTip("AcademicYear")
            ' In VB a Nothing string compares equal to "", so a missing user tooltip also falls
            ' back to the default text.
            If UserTip = "" Then
                UserTip = "Enter AcademicYear"
            End If
            Return UserTip
        End Get
    End Property
    ''' <summary> InvoiceType Formatted with UserFormat
    ''' </summary>
    Public ReadOnly Property InvoiceType_Formatted() As String
        Get
            Dim ReturnStr As String = ""
            ' A True result means user formatting already filled ReturnStr. Otherwise the fixed
            ' mapping applies: InvoiceType 12 gives "Event", while an empty value or an unlisted
            ' code such as 4 falls to Case Else and gives an empty string.
            If Not UserGetFormattedValue("InvoiceType", ReturnStr) Then
                Select Case InvoiceType
                    Case 1
                        ReturnStr = "Pupil Charge"
                    Case 11
                        ReturnStr = "Audition"
                    Case 12
                        ReturnStr = "Event"
                    Case 13
                        ReturnStr = "Study"
                    Case 15
                        ReturnStr = "Exams Sessions"
                    Case 2
                        ReturnStr = "Group Membership"
                    Case 3
                        ReturnStr = "Hire Charge"
                    Case Else
                        ReturnStr = ""
                End Select
            End If
            Return ReturnStr
        End Get
    End Property

    ''' <summary> InvoiceType (VSEditor) </summary>
    <VSEditor("tblDLInvoice", "InvoiceType")>
    Public Property InvoiceType() As Byte?
        Get
            ' In design mode the value is always 1, so the designer shows "Pupil Charge" through
            ' InvoiceType_Formatted.
            If Bootstrapper.isDesignMode Then Return CByte(1)
            ' The item model takes priority. The lookup view model is consulted only when no item
            ' model is loaded, and Nothing is returned when neither exists.
            If ItemModel IsNot Nothing Then
                If ItemModel.InvoiceType.HasValue Then
                    Return ItemModel.InvoiceType
                Else
                    Return Nothing
                End If
            Else
                If LKDLInvoiceViewModel IsNot Nothing Then
                    Return LKDLInvoiceViewModel.GetValue(Of Byte?)("InvoiceType")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Byte?)
            ' The old value is read before ChangePropertyValue overwrites the model field, because
            ' PropertyModified needs it afterwards.
            Dim oldValue As Byte? = ItemModel.InvoiceType
            If ChangePropertyValue(ItemModel.InvoiceType, value, "InvoiceType") Then
                Me.RaisePropertyChanged("InvoiceType")
                ' InvoiceType_Formatted is derived from InvoiceType, so both are notified together
                ' when a change is reported.
                Me.RaisePropertyChanged("InvoiceType_Formatted") 'Raise Formatted Property as well
            End If
            ' The model and the Modified flags are marked even when ChangePropertyValue reports no
            ' change. An attached item also flags its parent collection.
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True
            PropertyModified(Of Byte?)("InvoiceType", oldValue)
        End Set
    End Property

    ''' <summary> InvoiceType Property label 
    ''' </summary>
    Public ReadOnly Property InvoiceType_Label As String
        Get
            Dim UserLabelDsc As String = ""
            ' A user label override wins. Otherwise the text string keyed "InvoiceType" is used,
            ' with "Invoice Type" as its default.
            If Not UserGetLabelDsc("InvoiceType", UserLabelDsc) Then
                UserLabelDsc = EnsembleViewModel.GetTextString("InvoiceType", "Invoice Type")
            End If
            Return UserLabelDsc
        End Get
    End Property

    ''' <summary> InvoiceType IsChecked </summary>
    Public Property InvoiceType_IsChecked As Boolean
        Get
            Return InvoiceType.HasValue
        End Get
        Set(value As Boolean)
            ' Unlike AcademicYear_IsChecked, checking sets no default value. Only unchecking acts,
            ' by clearing InvoiceType, so checking an empty type leaves the getter False.
            Dim hasValue As Boolean = InvoiceType.HasValue
            If value = False Then
                InvoiceType = Nothing
            End If
            Me.RaisePropertyChanged("InvoiceType_IsChecked")
            Me.RaisePropertyChanged("InvoiceType_Visible")
            PropertyModified(Of Boolean)("InvoiceType_IsChecked", hasValue)
        End Set
    End Property

    ''' <summary> InvoiceType Visible property </summary>
    Public ReadOnly Property InvoiceType_Visible() As Boolean
        Get
            ' Unlike AcademicYear_Visible, LookupDependsOnViewMode always shows this field,
            ' whatever the ViewMode or value.
            Select Case UserCodeCheckVisibility("InvoiceType")
                Case CheckVisibilityEnum.LookupReturnsFalse ' False
                    Return False
                Case CheckVisibilityEnum.LookupReturnsTrue ' True
                    Return True
                Case CheckVisibilityEnum.LookupDependsOnViewMode ' Depends on ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary> InvoiceType ToolTip </summary>
    Public ReadOnly Property InvoiceType_ToolTip() As String
        Get
            Dim UserTip As String = UserDefinedToolTip("InvoiceType")
            If UserTip = "" Then
                UserTip = "Enter InvoiceType"
            End If
            Return UserTip
        End Get
    End Property

    ''' <summary>
    ''' Retrieve the CollectionsViewModel for LKDLInvoice
    ''' </summary>
    Public Property DLInvoiceLineViewModelCollection() As DLInvoiceLineViewModelCollection

    ''' <summary>
    ''' Holds the selected invoice line. A change notification is raised only when
    ''' ChangePropertyValue reports that the value changed.
    ''' </summary>
    Public Property CurrentDLInvoiceLineViewModel() As DLInvoiceLineViewModel
        Get
            Return m_CurrentDLInvoiceLineViewModel
        End Get
        Set(value As DLInvoiceLineViewModel)
            If ChangePropertyValue(m_CurrentDLInvoiceLineViewModel, value) Then
                Me.RaisePropertyChanged("CurrentDLInvoiceLineViewModel")
            End If
        End Set
    End Property

#End Region

#Region "Form Collection Methods and Properties"
    Public ReadOnly Property FormWidth As Integer
        Get
            ' A positive user width overrides the default. Zero or a negative value falls back to
            ' 800, just as the height falls back to 530.
            If UserGetFormWidth() > 0 Then
                Return UserGetFormWidth()
            Else
                Return 800
            End If
        End Get
    End Property

    Public ReadOnly Property FormHeight As Integer
        Get
            If UserGetFormHeight() > 0 Then
                Return UserGetFormHeight()
            Else
                Return 530
            End If
        End Get
    End Property


    ''' <summary>
    ''' A typed view of the LKViewModel set by the constructor or by InitLookupViewModel; it is
    ''' Nothing if that object has another type.
    ''' </summary>
    Public ReadOnly Property LKDLInvoiceViewModel As LKDLInvoiceViewModel
        Get
            Return LKViewModel
        End Get
    End Property

    ''' <summary>
    ''' Returns Nothing without a parent collection. It is read during ViewModelInitialisation, so
    ''' the parameterless constructor passes Nothing to the line collection.
    ''' </summary>
    Public ReadOnly Property ParentRecordCardViewModel As IRecordCardBaseViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentRecordCardViewModel
        End Get
    End Property

    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property

#End Region

#Region " Constructor/s "

    Public Sub New()
        ViewModelInitialisation()
    End Sub

    ''' <summary>
    ''' Initialisation used when creating from Collection ViewModel
    ''' </summary>
    Public Sub New(ParentCollection As DLInvoiceViewModelCollection, Attach As Boolean, ItemModel As IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing)

        ' Every field is assigned before ViewModelInitialisation, because the line collection
        ' built there reads ParentCollection through the parent properties.
        Me.ParentCollection = ParentCollection
        Me.ItemModel = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        ' With Attach True a parent collection is required, since Add runs before the Nothing
        ' check on the following line.
        If Attach Then
            Me.ParentCollection.vmList.Add(Me)
        End If
        ' A new item becomes its parent's current item whether it is attached or not.
        If Me.ParentCollection IsNot Nothing Then Me.ParentCollection.CurrentListViewModel = Me

        ViewModelInitialisation()
    End Sub
    Private InvoiceLinesLoaded As Boolean = False
    Private m_ShowDebtor As Boolean = True

    Private Sub ViewModelInitialisation()
        ' Initialisation resets the view to the first tab.
        Me.SelectedTabIndex = 0
        Me.ItemTypeDsc = "DLInvoices"

        ' The menu toolbar is built only at run time, never in the designer.
        If Not Bootstrapper.isDesignMode Then
            'Menu ToolBar Initialisation code
            Me.DefineMenuToolBar()
        End If
        ' A fresh line collection is created on each initialisation, with this invoice as its
        ' owner. The handler forwards additions and removals in its vmList to
        ' LinkedTable_CollectionChanged.
        DLInvoiceLineViewModelCollection = New DLInvoiceLineViewModelCollection(ParentRecordCardViewModel, ParentContainerViewModel, Me, True)
        AddHandler DLInvoiceLineViewModelCollection.vmList.CollectionChanged, AddressOf LinkedTable_CollectionChanged


    End Sub


    ''' <summary>
    ''' Fills the line collection from ItemModel.DLInvoiceLineModels, so ItemModel must be set when
    ''' this runs.
    ''' </summary>
    Protected Overrides Sub LoadLinkedTables()
        If DLInvoiceLineViewModelCollection IsNot Nothing Then

            DLInvoiceLineViewModelCollection.LoadDependantList(ItemModel.DLInvoiceLineModels)
        End If
    End Sub

    Public Function AddDLInvoiceLine() As DLInvoiceLineViewModel
        ' The model creates the line first. Constructing the view model with Attach True then adds
        ' it to the line collection's vmList, which raises CollectionChanged and makes it the
        ' collection's current item.
        Dim ItemModel As DLInvoiceLineModel = Me.ItemModel.AddDLInvoiceLine()
        ' The view model ID is taken from the new line's TransLineID.
        Dim NewItem As New DLInvoiceLineViewModel(Me.DLInvoiceLineViewModelCollection, True, ItemModel, Nothing) With {.ID = ItemModel.TransLineID}
        Me.Modified = True
        Return NewItem
    End Function

    Protected Overrides Sub InitLookupViewModel()
        ' Creates a lookup view model with an empty lookup model. InvoiceType then reads through
        ' LKDLInvoiceViewModel when no ItemModel exists.
        Dim NewViewModel As New LKDLInvoiceViewModel
        NewViewModel.LKDLInvoiceModel = New LKDLInvoiceModel
        Me.LKViewModel = NewViewModel
    End Sub

#End Region
#Region "Lookup Properties"
    ''' <summary>
    ''' Lookup lists are shared from the parent collection when there is one. The setter writes only
    ''' the local field, so with a parent a set value is never read back.
    ''' </summary>
    Public Property AcademicYearLK As List(Of LKAcademicYearViewModel)
        Get
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.AcademicYearLK
            Else
                Return m_AcademicYearLK
            End If
        End Get
        Set(value As List(Of LKAcademicYearViewModel))
            If ChangePropertyValue(m_AcademicYearLK, value) Then
                Me.RaisePropertyChanged("AcademicYear")
            End If
        End Set
    End Property

    Public ReadOnly Property AvailableAcademicYearLK() As List(Of LKAcademicYearViewModel)
        Get
            ' A non-Nothing result from GetAvailableLK takes priority over the archive filter.
            ' Otherwise, Nothing is returned when no list is loaded. Each call builds a new
            ' list.
            Dim AvailableLK = Me.GetAvailableLK(Of LKAcademicYearViewModel)()
            If AvailableLK IsNot Nothing Then
                Return AvailableLK.ToList()
            End If
            If AcademicYearLK Is Nothing Then
                Return Nothing
            End If
            ' Archived entries are dropped. For example, three years with one archived give a new
            ' list of two.
            Return AcademicYearLK.Where(Function(lk) Not lk.Archive).ToList()
        End Get
    End Property

    ''' <summary>
    ''' Follows AcademicYearLK: the parent's list wins, and the setter notifies "VATCode" only when
    ''' the local field changes.
    ''' </summary>
    Public Property VATCodeLK As List(Of LKVATCodeViewModel)
        Get
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.VATCodeLK
            Else
                Return m_VATCodeLK
            End If
        End Get
        Set(value As List(Of LKVATCodeViewModel))
            If ChangePropertyValue(m_VATCodeLK, value) Then
                Me.RaisePropertyChanged("VATCode")
            End If
        End Set
    End Property

    Public ReadOnly Property AvailableVATCodeLK() As List(Of LKVATCodeViewModel)
        Get
            ' Same order as AvailableAcademicYearLK: the GetAvailableLK result first, then
            ' Nothing when no list is loaded, otherwise the entries not archived.
            Dim AvailableLK = Me.GetAvailableLK(Of LKVATCodeViewModel)()
            If AvailableLK IsNot Nothing Then
                Return AvailableLK.ToList()
            End If
            If VATCodeLK Is Nothing Then
                Return Nothing
            End If
            Return VATCodeLK.Where(Function(lk) Not lk.Archive).ToList()
        End Get
    End Property

    ''' <summary>
    ''' The parent collection's BursaryLK is returned when a parent exists, and the local field
    ''' otherwise.
    ''' </summary>
    Public Property BursaryLK As List(Of LKBursaryViewModel)
        Get
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.BursaryLK
            Else
                Return m_BursaryLK
            End If
        End Get
        Set(value As List(Of LKBursaryViewModel))
            If ChangePropertyValue(m_BursaryLK, value) Then
                Me.RaisePropertyChanged("Bursary")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The result is a new list each time, built from GetAvailableLK or from the non-archived
    ''' bursaries.
    ''' </summary>
    Public ReadOnly Property AvailableBursaryLK() As List(Of LKBursaryViewModel)
        Get
            Dim AvailableLK = Me.GetAvailableLK(Of LKBursaryViewModel)()
            If AvailableLK IsNot Nothing Then
                Return AvailableLK.ToList()
            End If
            If BursaryLK Is Nothing Then
                Return Nothing
            End If
            Return BursaryLK.Where(Function(lk) Not lk.Archive).ToList()
        End Get
    End Property

    ''' <summary>
    ''' The parent collection's list wins. The setter notifies "Remission" when the local field
    ''' changes.
    ''' </summary>
    Public Property RemissionLK As List(Of LKRemissionViewModel)
        Get
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.RemissionLK
            Else
                Return m_RemissionLK
            End If
        End Get
        Set(value As List(Of LKRemissionViewModel))
            If ChangePropertyValue(m_RemissionLK, value) Then
                Me.RaisePropertyChanged("Remission")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns Nothing only when GetAvailableLK gives Nothing and no remission list is loaded.
    ''' </summary>
    Public ReadOnly Property AvailableRemissionLK() As List(Of LKRemissionViewModel)
        Get
            Dim AvailableLK = Me.GetAvailableLK(Of LKRemissionViewModel)()
            If AvailableLK IsNot Nothing Then
                Return AvailableLK.ToList()
            End If
            If RemissionLK Is Nothing Then
                Return Nothing
            End If
            Return RemissionLK.Where(Function(lk) Not lk.Archive).ToList()
        End Get
    End Property

    ''' <summary>
    ''' The parent collection's list wins. The setter notifies "DiscountCode" when the local field
    ''' changes.
    ''' </summary>
    Public Property DiscountCodeLK As List(Of LKDiscountCodeViewModel)
        Get
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.DiscountCodeLK
            Else
                Return m_DiscountCodeLK
            End If
        End Get
        Set(value As List(Of LKDiscountCodeViewModel))
            If ChangePropertyValue(m_DiscountCodeLK, value) Then
                Me.RaisePropertyChanged("DiscountCode")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Archived discount codes are left out unless GetAvailableLK supplies the list.
    ''' </summary>
    Public ReadOnly Property AvailableDiscountCodeLK() As List(Of LKDiscountCodeViewModel)
        Get
            Dim AvailableLK = Me.GetAvailableLK(Of LKDiscountCodeViewModel)()
            If AvailableLK IsNot Nothing Then
                Return AvailableLK.ToList()
            End If
            If DiscountCodeLK Is Nothing Then
                Return Nothing
            End If
            Return DiscountCodeLK.Where(Function(lk) Not lk.Archive).ToList()
        End Get
    End Property

    ''' <summary>
    ''' The parent collection's list wins. The setter notifies "LedgerCode" when the local field
    ''' changes.
    ''' </summary>
    Public Property LedgerCodeLK As List(Of LKLedgerCodeViewModel)
        Get
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.LedgerCodeLK
            Else
                Return m_LedgerCodeLK
            End If
        End Get
        Set(value As List(Of LKLedgerCodeViewModel))
            If ChangePropertyValue(m_LedgerCodeLK, value) Then
                Me.RaisePropertyChanged("LedgerCode")
            End If
        End Set
    End Property

    ''' <summary>
    ''' GetAvailableLK takes priority, then Nothing when no list is loaded, then the non-archived
    ''' ledger codes.
    ''' </summary>
    Public ReadOnly Property AvailableLedgerCodeLK() As List(Of LKLedgerCodeViewModel)
        Get
            Dim AvailableLK = Me.GetAvailableLK(Of LKLedgerCodeViewModel)()
            If AvailableLK IsNot Nothing Then
                Return AvailableLK.ToList()
            End If
            If LedgerCodeLK Is Nothing Then
                Return Nothing
            End If
            Return LedgerCodeLK.Where(Function(lk) Not lk.Archive).ToList()
        End Get
    End Property

    ''' <summary>
    ''' The parent collection's list wins. The setter notifies "User" when the local field changes.
    ''' </summary>
    Public Property UserLK As List(Of LKUserViewModel)
        Get
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.UserLK
            Else
                Return m_UserLK
            End If
        End Get
        Set(value As List(Of LKUserViewModel))
            If ChangePropertyValue(m_UserLK, value) Then
                Me.RaisePropertyChanged("User")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Archived users are filtered out of the fallback list.
    ''' </summary>
    Public ReadOnly Property AvailableUserLK() As List(Of LKUserViewModel)
        Get
            Dim AvailableLK = Me.GetAvailableLK(Of LKUserViewModel)()
            If AvailableLK IsNot Nothing Then
                Return AvailableLK.ToList()
            End If
            If UserLK Is Nothing Then
                Return Nothing
            End If
            Return UserLK.Where(Function(lk) Not lk.Archive).ToList()
        End Get
    End Property

    ''' <summary>
    ''' The parent collection's list wins. The setter notifies "ServiceType" when the local field
    ''' changes.
    ''' </summary>
    Public Property ServiceTypeLK As List(Of LKServiceTypeViewModel)
        Get
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.ServiceTypeLK
            Else
                Return m_ServiceTypeLK
            End If
        End Get
        Set(value As List(Of LKServiceTypeViewModel))
            If ChangePropertyValue(m_ServiceTypeLK, value) Then
                Me.RaisePropertyChanged("ServiceType")
            End If
        End Set
    End Property

    ''' <summary>
    ''' GetAvailableLK takes priority, then Nothing when no list is loaded, then the non-archived
    ''' service types.
    ''' </summary>
    Public ReadOnly Property AvailableServiceTypeLK() As List(Of LKServiceTypeViewModel)
        Get
            Dim AvailableLK = Me.GetAvailableLK(Of LKServiceTypeViewModel)()
            If AvailableLK IsNot Nothing Then
                Return AvailableLK.ToList()
            End If
            If ServiceTypeLK Is Nothing Then
                Return Nothing
            End If
            Return ServiceTypeLK.Where(Function(lk) Not lk.Archive).ToList()
        End Get
    End Property


    Public Property Debtor_DebtorLK() As LKDebtorViewModel
        Get
            If Debtor <> Nothing Then
                ' When the cached lookup is missing or holds another ID, a background load starts.
                ' The getter returns the current cached value at once, which may be Nothing or an
                ' entry for another ID.
                If m_Debtor_DebtorLK Is Nothing OrElse m_Debtor_DebtorLK.ID <> Debtor Then
                    Dim t = Task.Run(Async Function()
                                         Try
                                             Await EnsureDebtor_DebtorLKLoaded()
                                             ' After EnsureDebtor_DebtorLKLoaded completes, the
                                             ' dependent debtor properties are notified so
                                             ' bindings read them again and pick up the loaded
                                             ' values.
                                             Me.RaisePropertyChanged("Debtor_DisplayName")
                                             Me.RaisePropertyChanged("Debtor_AccountNo")
                                             Me.RaisePropertyChanged("Debtor_AccountNo_Label")
                                             Me.RaisePropertyChanged("Debtor_AccountNo_Visible")
                                             Me.RaisePropertyChanged("Debtor_AccountNo_ToolTip")

                                             ' The status properties are notified too, because
                                             ' their values also come from the cached debtor
                                             ' lookup.
                                             Me.RaisePropertyChanged("Debtor_DebtorStatus")
                                             Me.RaisePropertyChanged("Debtor_DebtorStatus_Label")
                                             Me.RaisePropertyChanged("Debtor_DebtorStatus_Visible")
                                             Me.RaisePropertyChanged("Debtor_DebtorStatus_ToolTip")


                                         Catch ex As Exception

                                         End Try

                                     End Function)

                End If
            End If
            Return m_Debtor_DebtorLK
        End Get
        Set(value As LKDebtorViewModel)
            ' The lookup is cached first, and its ID is then copied into Debtor only when it
            ' differs. Setting Nothing clears the cache and leaves Debtor unchanged.
            m_Debtor_DebtorLK = value
            If m_Debtor_DebtorLK IsNot Nothing Then
                If Debtor <> m_Debtor_DebtorLK.ID Then
                    Debtor = m_Debtor_DebtorLK.ID
                    ' An attached item flags its parent collection. A detached item flags only
                    ' itself.
                    If Attached Then
                        Me.ParentCollection.Modified = True
                    Else
                        Me.Modified = True
                    End If
                End If
            End If
        End Set
    End Property


    Public ReadOnly Property Debtor_DisplayName() As String
        Get
            ' The designer shows a placeholder, so it never starts a debtor load.
            If Bootstrapper.isDesignMode Then Return "(DisplayName)"
            ' Reading Debtor_DebtorLK may start the background load. Until that load finishes,
            ' this property returns Nothing.
            Dim r = Debtor_DebtorLK
            If r Is Nothing Then Return Nothing
            Return r.DisplayName
        End Get
    End Property


    <VSEditor("tblDebtor", "AccountNo", MaxLength:=30)>
    Public ReadOnly Property Debtor_AccountNo() As String
        Get
            If Bootstrapper.isDesignMode Then Return "(AccountNo Value)"
            Dim r = Debtor_DebtorLK
            If r Is Nothing Then Return Nothing
            Return r.AccountNo
        End Get
    End Property

    Public ReadOnly Property Debtor_AccountNo_Label() As String
        Get
            Dim UserLabelDsc As String = ""
            ' The override key is "Debtor_AccountNo", while the default text comes from the shared
            ' "AccountNo" string, "Account No".
            If Not UserGetLabelDsc("Debtor_AccountNo", UserLabelDsc) Then
                UserLabelDsc = EnsembleViewModel.GetTextString("AccountNo", "Account No")
            End If
            Return UserLabelDsc
        End Get
    End Property

    Public ReadOnly Property Debtor_AccountNo_Visible() As Boolean
        Get
            ' In View mode the field is hidden while the account number is empty. Nothing counts
            ' as "" here, so the field stays hidden until the debtor loads and the notification
            ' for this property is raised.
            Select Case UserCodeCheckVisibility("Debtor_AccountNo")
                Case CheckVisibilityEnum.LookupReturnsFalse ' False
                    Return False
                Case CheckVisibilityEnum.LookupReturnsTrue ' True
                    Return True
                Case CheckVisibilityEnum.LookupDependsOnViewMode ' Depends on ViewMode
                    If ViewMode = ViewModeEnum.View Then
                        If Debtor_AccountNo = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    <VSEditor("tblDebtor", "DebtorStatus", MaxLength:=1)>
    Public ReadOnly Property Debtor_DebtorStatus() As String
        Get
            ' The design-time placeholder is a single character, within the MaxLength of 1
            ' declared for DebtorStatus.
            If Bootstrapper.isDesignMode Then Return "C"
            Dim r = Debtor_DebtorLK
            If r Is Nothing Then Return Nothing
            Return r.DebtorStatus
        End Get
    End Property

#End Region


End Class
