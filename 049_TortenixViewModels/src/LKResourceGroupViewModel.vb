' Builds a lookup list of resource groups for UI binding. The collection view model fetches
' records through a data proxy and wraps each record in an item view model that points back to the
' collection. It exposes a capped, filter-aware and archive-aware view of those items, and it
' picks a default selection. Each item view model reads its fields from the wrapped model and
' falls back to placeholders in design mode or when no model is set. It also offers per-field
' label and visibility properties driven by user settings. LoadLookupItemsAsync fills vmLK, which
' vmFilteredLK, SetSelected and RefreshModifiedItem all depend on.
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Zendevio
Imports Zendevio.ViewModels
Imports System.Collections.ObjectModel
Imports System.ComponentModel

''' <summary>
''' Holds the loaded resource group lookup items and serves filtered, length-limited subsets of them
''' together with the current selection.
''' </summary>
Public Class LKResourceGroupViewModelCollection
    Inherits LKBaseViewModelCollection

    Public Sub New()
        MyBase.New
    End Sub

    ''' <summary>
    ''' Computed on each read and has no backing field. If the base GetFilteredLKList yields a list,
    ''' that list is used as-is. Otherwise items are matched by a case-insensitive prefix of
    ''' ResourceGroupDsc against LKFilter. For example, a filter "ab" keeps "Abacus" but not "Cab".
    ''' Archived items are dropped unless IncludeArchive is set, and the result is cut to
    ''' LookupTakeNo items.
    ''' </summary>
    Public ReadOnly Property vmFilteredLK() As IEnumerable(Of LKResourceGroupViewModel)
        Get
            ' With no loaded list there is nothing to filter, so callers get Nothing rather than
            ' an empty sequence.
            If vmLK Is Nothing Then
                Return Nothing
            End If
            Try
                ' The base list is cast to the resource group item type; a cast failure lands in
                ' the Catch and yields Nothing.
                Dim rv = CType(Me.GetFilteredLKList, IEnumerable(Of LKResourceGroupViewModel))
                If rv IsNot Nothing Then
                    If EnsembleViewModel.IncludeArchive Then
                        Return rv.Take(EnsembleViewModel.LookupTakeNo)
                    Else
                        Return rv.Where(Function(x) x.Archive = False).Take(EnsembleViewModel.LookupTakeNo)
                    End If
                Else
                    If EnsembleViewModel.IncludeArchive Then
                        Return vmLK.Where(Function(x) x.ResourceGroupDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(EnsembleViewModel.LookupTakeNo)
                    Else
                        Return vmLK.Where(Function(x) x.ResourceGroupDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso x.Archive = False).Take(EnsembleViewModel.LookupTakeNo)
                    End If
                End If
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property

    Private m_vmLK As ObservableCollection(Of LKResourceGroupViewModel)
    ''' <summary>
    ''' The setter moves the CollectionChanged subscription from the old collection to the new one,
    ''' so a replaced collection no longer calls back into this object. It then notifies bindings of
    ''' the swap.
    ''' </summary>
    Public Property vmLK() As ObservableCollection(Of LKResourceGroupViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKResourceGroupViewModel))
            If Me.m_vmLK IsNot Nothing Then
                RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            m_vmLK = value
            If Me.m_vmLK IsNot Nothing Then
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            RaisePropertyChanged("vmLK")
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' An index of -1 selects the first filtered item that is shown and not archived. Any other
    ''' index is taken positionally from the filtered view, and an out-of-range index gives Nothing.
    ''' The method reads vmFilteredLK directly, so it expects vmLK to be loaded first.
    ''' </summary>
    Public Sub SetSelected(Index As Integer)
        If Index = -1 Then
            CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem And x.Archive = False).FirstOrDefault
        Else
            CurrentLKModel = vmFilteredLK.ElementAtOrDefault(Index)
        End If
    End Sub

    ''' <summary>
    ''' Finds the first item with the given ID and tells it its lookup data changed. The
    ''' null-conditional call makes an unknown ID a no-op, but vmLK itself must already be set.
    ''' </summary>
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        vmLK.Where(Function(LK) LK.ID = ID).FirstOrDefault?.LookupChanged("")
    End Sub

    ''' <summary>
    ''' Fetches the lookup records with the given predicate and master flag and rebuilds vmLK from
    ''' the reply. The reply is returned unchanged, so callers must check its Success flag
    ''' themselves.
    ''' </summary>
    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim da As New DataProxy.ResourceGroupProxy
        Dim rc = Await da.ResourceGroupLookupAsync(Predicate, UseMaster)
        If rc.Success = True Then
            ' A fresh collection is assigned before items are added. The setter therefore rewires
            ' its handler and raises its notification while the list is still empty, and each Add
            ' then raises CollectionChanged.
            vmLK = New ObservableCollection(Of LKResourceGroupViewModel)
            For Each rclk In rc.ModelList
                Dim lkvm As New LKResourceGroupViewModel
                lkvm.LKResourceGroupModel = rclk
                ' The back-reference lets each item reach the collection that owns it.
                lkvm.ParentCollection = Me
                vmLK.Add(lkvm)
            Next
        Else
            ' A failed load still leaves an empty collection rather than Nothing, so the Count
            ' check below and later filtering do not meet a null list.
            vmLK = New ObservableCollection(Of LKResourceGroupViewModel)
        End If
        ' vmFilteredLK has no setter of its own, so bindings only re-read it when this
        ' notification is raised after the list is replaced.
        RaisePropertyChanged("vmFilteredLK")
        ' A default is chosen only when something was loaded. If every item is archived or hidden,
        ' SetSelected(-1) still sets the current model to Nothing.
        If vmLK.Count > 0 Then
            Me.SetSelected(-1)
        End If
        Return rc
    End Function
End Class

''' <summary>
''' Wraps one LKResourceGroupModel for binding. Field properties pass through the model's values,
''' and each field has a companion label and visibility property resolved from user settings.
''' </summary>
Public Class LKResourceGroupViewModel
    Inherits LKBaseViewModel
    Implements ILKResourceGroupViewModel

    Public Property LKResourceGroupModel As LKResourceGroupModel Implements ILKResourceGroupViewModel.LKResourceGroupModel


    ''' <summary>
    ''' Returns a fixed placeholder Guid in design mode or before a model is assigned. This keeps
    ''' bindings and the ID lookup in RefreshModifiedItem from dereferencing a missing model.
    ''' </summary>
    Public Overrides ReadOnly Property ID As Guid
        Get
            If Bootstrapper.isDesignMode OrElse LKResourceGroupModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.LKResourceGroupModel.ID
            End If
        End Get
    End Property


    ''' <summary>
    ''' A user-defined label, returned through the ByRef argument, wins. When none exists, the
    ''' localized text for the key is used, with the English default as its fallback.
    ''' </summary>
    Public ReadOnly Property ResourceGroup_Label As String
        Get
            Dim rv As String = ""
            If UserGetLabelDsc("ResourceGroup", rv) = False Then
                rv = EnsembleViewModel.GetTextString("ResourceGroup", "Resource Group")
            End If
            Return rv
        End Get
    End Property

    ''' <summary>
    ''' Unknown visibility settings hide the field. WhenNotEmpty shows it unconditionally here
    ''' because there is no emptiness test for this field.
    ''' </summary>
    Public ReadOnly Property ResourceGroup_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.WhenNotEmpty
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ResourceGroupDsc As String Implements ILKResourceGroupViewModel.ResourceGroupDsc
        Get
            If Bootstrapper.isDesignMode OrElse LKResourceGroupModel Is Nothing Then
                ' A readable placeholder is shown in the designer or when no model is set, and
                ' DisplayName falls back to it.
                Return "(ResourceGroupDsc Value)"
            Else
                Return Me.LKResourceGroupModel.ResourceGroupDsc
            End If
        End Get
    End Property


    Public ReadOnly Property ResourceGroupDsc_Label As String
        Get
            Dim rv As String = ""
            If UserGetLabelDsc("ResourceGroupDsc", rv) = False Then
                rv = EnsembleViewModel.GetTextString("ResourceGroupDsc", "Resource Group")
            End If
            Return rv
        End Get
    End Property

    ''' <summary>
    ''' Unlike the Guid fields, WhenNotEmpty here really tests the description. Visual Basic's
    ''' string equality treats Nothing as equal to "", so a null description also hides the field.
    ''' </summary>
    Public ReadOnly Property ResourceGroupDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceGroupDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.WhenNotEmpty
                    If Me.ResourceGroupDsc = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Non-nullable Guid fields cannot be empty in the HasValue sense, so their WhenNotEmpty cases
    ''' simply return True.
    ''' </summary>
    Public ReadOnly Property ResourceCategory As Guid Implements ILKResourceGroupViewModel.ResourceCategory
        Get
            If Bootstrapper.isDesignMode OrElse LKResourceGroupModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKResourceGroupModel.ResourceCategory
            End If
        End Get
    End Property


    Public ReadOnly Property ResourceCategory_Label As String
        Get
            Dim rv As String = ""
            If UserGetLabelDsc("ResourceCategory", rv) = False Then
                rv = EnsembleViewModel.GetTextString("ResourceCategory", "Resource Category")
            End If
            Return rv
        End Get
    End Property

    Public ReadOnly Property ResourceCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.WhenNotEmpty
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property VATCode As Guid Implements ILKResourceGroupViewModel.VATCode
        Get
            If Bootstrapper.isDesignMode OrElse LKResourceGroupModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKResourceGroupModel.VATCode
            End If
        End Get
    End Property


    Public ReadOnly Property VATCode_Label As String
        Get
            Dim rv As String = ""
            If UserGetLabelDsc("VATCode", rv) = False Then
                rv = EnsembleViewModel.GetTextString("VATCode", "VATCode")
            End If
            Return rv
        End Get
    End Property

    Public ReadOnly Property VATCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.WhenNotEmpty
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property LedgerCode As Guid Implements ILKResourceGroupViewModel.LedgerCode
        Get
            If Bootstrapper.isDesignMode OrElse LKResourceGroupModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKResourceGroupModel.LedgerCode
            End If
        End Get
    End Property


    Public ReadOnly Property LedgerCode_Label As String
        Get
            Dim rv As String = ""
            If UserGetLabelDsc("LedgerCode", rv) = False Then
                rv = EnsembleViewModel.GetTextString("LedgerCode", "Ledger Code")
            End If
            Return rv
        End Get
    End Property

    Public ReadOnly Property LedgerCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LedgerCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.WhenNotEmpty
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' A model value of Nothing is passed through as Nothing. In design mode or without a model,
    ''' the getter returns a non-null placeholder instead, which makes HasValue true there.
    ''' </summary>
    Public ReadOnly Property ActivityRate As Guid? Implements ILKResourceGroupViewModel.ActivityRate
        Get
            If Bootstrapper.isDesignMode OrElse LKResourceGroupModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKResourceGroupModel.ActivityRate.HasValue Then
                    Return LKResourceGroupModel.ActivityRate
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property


    Public ReadOnly Property ActivityRate_Label As String
        Get
            Dim rv As String = ""
            If UserGetLabelDsc("ActivityRate", rv) = False Then
                rv = EnsembleViewModel.GetTextString("ActivityRate", "Activity Rate")
            End If
            Return rv
        End Get
    End Property

    Public ReadOnly Property ActivityRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.WhenNotEmpty
                    ' Visibility under WhenNotEmpty follows HasValue. For example, a model with no
                    ' activity rate hides the field, while the designer placeholder shows it.
                    If Me.ActivityRate.HasValue = True Then
                        Return True
                    Else
                        Return False
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Uses the same nullable pass-through and placeholder rule as ActivityRate.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm As Guid? Implements ILKResourceGroupViewModel.AdditionalInformationForm
        Get
            If Bootstrapper.isDesignMode OrElse LKResourceGroupModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKResourceGroupModel.AdditionalInformationForm.HasValue Then
                    Return LKResourceGroupModel.AdditionalInformationForm
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property


    Public ReadOnly Property AdditionalInformationForm_Label As String
        Get
            Dim rv As String = ""
            If UserGetLabelDsc("AdditionalInformationForm", rv) = False Then
                rv = EnsembleViewModel.GetTextString("AdditionalInformationForm", "Additional Information Form")
            End If
            Return rv
        End Get
    End Property

    Public ReadOnly Property AdditionalInformationForm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.WhenNotEmpty
                    If Me.AdditionalInformationForm.HasValue = True Then
                        Return True
                    Else
                        Return False
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Reports False in design mode or without a model, so such items pass the archive filters in
    ''' vmFilteredLK and SetSelected.
    ''' </summary>
    Public Overrides ReadOnly Property Archive As Boolean
        Get
            If Bootstrapper.isDesignMode OrElse LKResourceGroupModel Is Nothing Then
                Return False
            Else
                Return LKResourceGroupModel.Archive
            End If
        End Get
    End Property


    Public ReadOnly Property Archive_Label As String
        Get
            Dim rv As String = ""
            If UserGetLabelDsc("Archive", rv) = False Then
                rv = EnsembleViewModel.GetTextString("Archive", "Archive")
            End If
            Return rv
        End Get
    End Property

    Public ReadOnly Property Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.WhenNotEmpty
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' An explicit abbreviation from GetAbbrv is used when it is non-empty. Otherwise the
    ''' abbreviation is derived from DisplayName, which may itself come from the description.
    ''' </summary>
    Public Overrides ReadOnly Property AbbrvDsc As String
        Get
            Dim rv As String = GetAbbrv()
            If rv = "" Then
                rv = CoreFunctions.GetAbbreviation(Me.DisplayName)
            End If
            Return rv
        End Get
    End Property

    ''' <summary>
    ''' A configured display name wins. An empty result falls back to the resource group
    ''' description, including its designer placeholder.
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim rv As String = GetDisplayName()
            If rv = "" Then
                rv = Me.ResourceGroupDsc
            End If
            Return rv
        End Get
    End Property

    ''' <summary>
    ''' Fetches a single record by ID, with the master flag off, and swaps it in as the wrapped
    ''' model. No property change is raised here, so bound fields show the new data only when
    ''' re-read. On success a fresh reply context is returned instead of the proxy's reply; on
    ''' failure the proxy's reply is converted and returned.
    ''' </summary>
    Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)
        Dim da As New DataProxy.ResourceGroupProxy
        Dim rc = Await da.ResourceGroupLookupItemAsync(ID, False)
        If rc.Success = True Then
            Me.LKResourceGroupModel = rc.Model
            Return New ServerReplyContext
        Else
            Return rc.ToServerReplyContext
        End If
    End Function


End Class
