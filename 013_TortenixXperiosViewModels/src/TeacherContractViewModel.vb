' Core part of the teacher-contract row view model: it maps its editable fields onto the
' TeacherContractModel, falls back to the lookup view model when no full model is loaded, and owns
' three child collections for pay scales, FTE records and agreements. Getters check design mode
' first, then ItemModel, then LKTeacherContractViewModel, then a default. Setters act only when
' ItemModel is loaded and finish by calling PropertyModified, which the other part of the class
' overrides to re-announce dependent properties. The constructor links the parent before anything
' else because RootViewModel, needed to build the child collections, is read through it.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class TeacherContractViewModel
    Inherits ListModifyItemBaseViewModel

    Private m_TeachingContract_TeachingContractLK As LKTeachingContractViewModel
    ''' <summary>
    ''' Once-only flags for LoadPayScalesAsync, LoadContractFTEAsync and
    ''' LoadContractAgreementsAsync; each loader sets its flag after its first fetch so later calls
    ''' return at once.
    ''' </summary>
    Private PayScalesLoaded As Boolean
    Private FTEsLoaded As Boolean
    Private AgreementsLoaded As Boolean
    Private ReadOnly _teachingContractLock As New System.Threading.SemaphoreSlim(1, 1)

#Region "Properties"

    Public ReadOnly Property ParentCollection As TeacherContractViewModelCollection
        Get
            ' Typed view of the base ParentListCollection; Nothing for a detached row.
            Return CType(ParentListCollection, TeacherContractViewModelCollection)
        End Get
    End Property

    Public Property ItemModel As TeacherContractModel
        Get
            Return CType(ItemModelBase, TeacherContractModel)
        End Get
        Set(value As TeacherContractModel)
            ItemModelBase = value
        End Set
    End Property

    ''' <summary>
    ''' Getter order: design-mode default, then the loaded model, then the lookup view model's
    ''' Archive value, then False. The setter does nothing without a model. With one, it marks the
    ''' model, the parent collection when attached, and this row as modified even if the value is
    ''' unchanged, then passes the old value to PropertyModified so the contract-type text and
    ''' colour refresh.
    ''' </summary>
    <VSEditor("tblTeacherContract", "Archive")>
    Public Property Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Archive
            ElseIf LKTeacherContractViewModel IsNot Nothing Then
                Return LKTeacherContractViewModel.GetValue(Of Boolean)("Archive")
            Else
                Return False
            End If
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Boolean = ItemModel.Archive
                If ChangePropertyValue(ItemModel.Archive, value, NameOf(Archive)) Then
                    RaisePropertyChanged(NameOf(Archive))
                End If
                ItemModel.MarkAsModified()
                ' Whether the parent is marked depends on the Attached flag, not on whether
                ' ParentCollection is set.
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(NameOf(Archive), oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Archive_Label As String
        Get
            Dim res As String = ""
            ' UserGetLabelDsc is tried first; the language string keyed by the property name is
            ' only the fallback.
            If Not UserGetLabelDsc("Archive", res) Then res = XperiosLanguage.GetLanguageString(NameOf(Archive), "Archive")
            Return res
        End Get
    End Property

    Public ReadOnly Property Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return If(ViewMode = Enums.EditModeEnum.Normal, True, True)
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A user-defined tooltip wins; when it is empty, the language string keyed Archive_ToolTip is
    ''' used with the English fallback. The other _ToolTip properties follow the same pattern.
    ''' </summary>
    Public ReadOnly Property Archive_ToolTip As String
        Get
            Dim res As String = UserDefinedToolTip("Archive")
            If res = "" Then res = XperiosLanguage.GetLanguageString(NameOf(Archive) & "_ToolTip", "Enter Archive")
            Return res
        End Get
    End Property

    ''' <summary>
    ''' Same getter order and setter steps as Archive; PropertyModified then refreshes the
    ''' contract-type text and colour.
    ''' </summary>
    <VSEditor("tblTeacherContract", "PrimaryContract")>
    Public Property PrimaryContract As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.PrimaryContract
            ElseIf LKTeacherContractViewModel IsNot Nothing Then
                Return LKTeacherContractViewModel.GetValue(Of Boolean)("PrimaryContract")
            Else
                Return False
            End If
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Boolean = ItemModel.PrimaryContract
                If ChangePropertyValue(ItemModel.PrimaryContract, value, NameOf(PrimaryContract)) Then
                    RaisePropertyChanged(NameOf(PrimaryContract))
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(NameOf(PrimaryContract), oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PrimaryContract_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("PrimaryContract", res) Then res = XperiosLanguage.GetLanguageString(NameOf(PrimaryContract), "Primary Contract")
            Return res
        End Get
    End Property

    Public ReadOnly Property PrimaryContract_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PrimaryContract")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return If(ViewMode = Enums.EditModeEnum.Normal, True, True)
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PrimaryContract_ToolTip As String
        Get
            Dim res As String = UserDefinedToolTip("PrimaryContract")
            If res = "" Then res = XperiosLanguage.GetLanguageString(NameOf(PrimaryContract) & "_ToolTip", "Enter Primary Contract")
            Return res
        End Get
    End Property

    ''' <summary>
    ''' Record key used by GetItemAsync and the child loaders; the lookup fallback reads the value
    ''' named ID rather than TeacherContract, so a detached row can be loaded from its lookup record
    ''' alone.
    ''' </summary>
    <VSEditor("tblTeacherContract", "TeacherContract")>
    Public Property TeacherContract As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.TeacherContract
            ElseIf LKTeacherContractViewModel IsNot Nothing Then
                Return LKTeacherContractViewModel.GetValue(Of Guid)("ID")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid = ItemModel.TeacherContract
                If ChangePropertyValue(ItemModel.TeacherContract, value, NameOf(TeacherContract)) Then
                    RaisePropertyChanged(NameOf(TeacherContract))
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(NameOf(TeacherContract), oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property TeacherContract_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("TeacherContract", res) Then res = XperiosLanguage.GetLanguageString(NameOf(TeacherContract), "Teacher Contract")
            Return res
        End Get
    End Property

    Public ReadOnly Property TeacherContract_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherContract")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return If(ViewMode = Enums.EditModeEnum.Normal, True, True)
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property TeacherContract_ToolTip As String
        Get
            Dim res As String = UserDefinedToolTip("TeacherContract")
            If res = "" Then res = XperiosLanguage.GetLanguageString(NameOf(TeacherContract) & "_ToolTip", "Enter Teacher Contract")
            Return res
        End Get
    End Property

    <VSEditor("tblTeacherContract", "TeacherID")>
    Public Property TeacherID As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.TeacherID
            ElseIf LKTeacherContractViewModel IsNot Nothing Then
                Return LKTeacherContractViewModel.GetValue(Of Guid)("TeacherID")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            ' Besides the value itself, the setter re-announces TeacherID_TeacherIDLK so a bound
            ' lookup display follows the change.
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid = ItemModel.TeacherID
                If ChangePropertyValue(ItemModel.TeacherID, value, NameOf(TeacherID)) Then
                    RaisePropertyChanged(NameOf(TeacherID))
                    RaisePropertyChanged("TeacherID_TeacherIDLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(NameOf(TeacherID), oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property TeacherID_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("TeacherID", res) Then res = XperiosLanguage.GetLanguageString(NameOf(TeacherID), "Teacher ID")
            Return res
        End Get
    End Property

    Public ReadOnly Property TeacherID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return If(ViewMode = Enums.EditModeEnum.Normal, True, True)
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property TeacherID_ToolTip As String
        Get
            Dim res As String = UserDefinedToolTip("TeacherID")
            If res = "" Then res = XperiosLanguage.GetLanguageString(NameOf(TeacherID) & "_ToolTip", "Enter Teacher ID")
            Return res
        End Get
    End Property

    ''' <summary>
    ''' A new teaching contract re-announces TeachingContract_TeachingContractLK here, and
    ''' PropertyModified then refreshes the visibility flags and projected fields that read the
    ''' linked lookup record.
    ''' </summary>
    <VSEditor("tblTeacherContract", "TeachingContract")>
    Public Property TeachingContract As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.TeachingContract
            ElseIf LKTeacherContractViewModel IsNot Nothing Then
                Return LKTeacherContractViewModel.GetValue(Of Guid)("TeachingContract")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid = ItemModel.TeachingContract
                If ChangePropertyValue(ItemModel.TeachingContract, value, NameOf(TeachingContract)) Then
                    RaisePropertyChanged(NameOf(TeachingContract))
                    RaisePropertyChanged("TeachingContract_TeachingContractLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(NameOf(TeachingContract), oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property TeachingContract_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("TeachingContract", res) Then res = XperiosLanguage.GetLanguageString(NameOf(TeachingContract), "Teaching Contract")
            Return res
        End Get
    End Property

    Public ReadOnly Property TeachingContract_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeachingContract")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return If(ViewMode = Enums.EditModeEnum.Normal, True, True)
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property TeachingContract_ToolTip As String
        Get
            Dim res As String = UserDefinedToolTip("TeachingContract")
            If res = "" Then res = XperiosLanguage.GetLanguageString(NameOf(TeachingContract) & "_ToolTip", "Enter Teaching Contract")
            Return res
        End Get
    End Property

    ''' <summary>
    ''' Created in the constructor, so the Current* wrappers below can read it once construction
    ''' finishes.
    ''' </summary>
    Public Property TeacherContractAgreementViewModelCollection As TeacherContractAgreementViewModelCollection ' Collection of TeacherContractAgreement items that are children of this

    ''' <summary>
    ''' Reads and writes the child collection's CurrentListViewModel directly, and raises the
    ''' notification under this wrapper's own name only when ChangePropertyValue reports a change.
    ''' </summary>
    Public Property CurrentTeacherContractAgreementViewModel As TeacherContractAgreementViewModel
        Get
            Return TeacherContractAgreementViewModelCollection.CurrentListViewModel
        End Get
        Set(value As TeacherContractAgreementViewModel)
            If ChangePropertyValue(TeacherContractAgreementViewModelCollection.CurrentListViewModel, value) Then
                RaisePropertyChanged(NameOf(CurrentTeacherContractAgreementViewModel))
            End If
        End Set
    End Property

    Public Property TeacherContractFTEViewModelCollection As TeacherContractFTEViewModelCollection ' Collection of TeacherContractFTE items that are children of this

    Public Property CurrentTeacherContractFTEViewModel As TeacherContractFTEViewModel
        Get
            Return TeacherContractFTEViewModelCollection.CurrentListViewModel
        End Get
        Set(value As TeacherContractFTEViewModel)
            If ChangePropertyValue(TeacherContractFTEViewModelCollection.CurrentListViewModel, value) Then
                RaisePropertyChanged(NameOf(CurrentTeacherContractFTEViewModel))
            End If
        End Set
    End Property

    Public Property TeacherPayScaleViewModelCollection As TeacherPayScaleViewModelCollection ' Collection of TeacherPayScale items that are children of this

    Public Property CurrentTeacherPayScaleViewModel As TeacherPayScaleViewModel
        Get
            Return TeacherPayScaleViewModelCollection.CurrentListViewModel
        End Get
        Set(value As TeacherPayScaleViewModel)
            If ChangePropertyValue(TeacherPayScaleViewModelCollection.CurrentListViewModel, value) Then
                RaisePropertyChanged(NameOf(CurrentTeacherPayScaleViewModel))
            End If
        End Set
    End Property

#Region "Lookup Property Overrides"


    ''' <summary>
    ''' Shadows the base LKViewModel with a typed cast; the getter fallbacks above read named values
    ''' from it.
    ''' </summary>
    Public Shadows ReadOnly Property LKTeacherContractViewModel As LKTeacherContractViewModel
        Get
            Return CType(LKViewModel, LKTeacherContractViewModel)
        End Get
    End Property


#End Region


    ''' <summary>
    ''' Nothing for a detached row; otherwise the parent collection's root.
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            Return If(ParentCollection Is Nothing, Nothing, ParentCollection.RootViewModel)
        End Get

    End Property


#End Region


#Region "Constructors"

    ''' <summary>
    ''' Order matters: ParentListCollection is assigned before the child collections are built
    ''' because RootViewModel reads it. When Attach is True a parent collection must be given, since
    ''' the row is appended to its VmList. ParentViewModel uses a null-conditional, so a detached
    ''' row gets Nothing. InitialiseViewModel runs last, after the child collections exist.
    ''' </summary>
    Public Sub New(ParentCollection As TeacherContractViewModelCollection, Attach As Boolean, ItemModel As IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = False)

        Me.ParentListCollection = ParentCollection
        Me.ParentViewModel = ParentCollection?.ParentViewModel
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel
        If Attach Then Me.ParentCollection.VmList.Add(Me)
        ItemTypeDsc = "TeacherContracts"

        Me.TeacherPayScaleViewModelCollection = New TeacherPayScaleViewModelCollection(RootViewModel, Me, True)
        Me.TeacherContractFTEViewModelCollection = New TeacherContractFTEViewModelCollection(RootViewModel, Me, True)
        Me.TeacherContractAgreementViewModelCollection = New TeacherContractAgreementViewModelCollection(RootViewModel, Me, True)

        InitialiseViewModel()
    End Sub

#End Region

#Region "Methods"


    ''' <summary>
    ''' The model adds the child record first, then a view model over it is created for the pay
    ''' scale collection. This row is marked modified, and the refresh makes the new item current
    ''' and puts it in the filtered list.
    ''' </summary>
    Public Function AddTeacherPayScale() As TeacherPayScaleViewModel

        Dim item = ItemModel.AddTeacherPayScale()

        Dim vm = New TeacherPayScaleViewModel(Me.TeacherPayScaleViewModelCollection, True, item, Nothing, False)

        Modified = True
        'ensure new item appears in Filtered collection
        TeacherPayScaleViewModelCollection.RefreshCollectionList(SetCurrentRecordEnum.SetCurrentToNewItem)
        Return vm
    End Function

    ''' <summary>
    ''' Same steps for an FTE record.
    ''' </summary>
    Public Function AddTeacherContractFTE() As TeacherContractFTEViewModel

        Dim item = ItemModel.AddTeacherContractFTE()

        Dim vm = New TeacherContractFTEViewModel(Me.TeacherContractFTEViewModelCollection, True, item, Nothing, False)

        Modified = True
        'ensure new item appears in Filtered collection
        TeacherContractFTEViewModelCollection.RefreshCollectionList(SetCurrentRecordEnum.SetCurrentToNewItem)
        Return vm
    End Function

    ''' <summary>
    ''' Same steps for an agreement.
    ''' </summary>
    Public Function AddTeacherContractAgreement() As TeacherContractAgreementViewModel

        Dim item = ItemModel.AddTeacherContractAgreement()

        Dim vm = New TeacherContractAgreementViewModel(Me.TeacherContractAgreementViewModelCollection, True, item, Nothing, False)

        Modified = True
        'ensure new item appears in Filtered collection
        TeacherContractAgreementViewModelCollection.RefreshCollectionList(SetCurrentRecordEnum.SetCurrentToNewItem)
        Return vm
    End Function

#Region "Lookup Method Overrides"
    ''' <summary>
    ''' Creates a lookup view model holding an empty LKTeacherContractModel and makes it
    ''' LKViewModel.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()

        Dim vm As New LKTeacherContractViewModel
        vm.LKTeacherContractModel = New LKTeacherContractModel()

        LKViewModel = vm

    End Sub


#End Region

#End Region


End Class
