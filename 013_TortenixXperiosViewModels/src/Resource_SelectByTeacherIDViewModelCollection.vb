' Supplies a list of resource rows for one teacher ID, plus a localised caption for each column. A
' caller runs GetItemsAsync, which fetches the rows through ResourceProxy and passes the reply to
' LoadListAsync. LoadListAsync builds and initialises one Resource_SelectByTeacherIDViewModel per
' returned model, then notifies and refreshes the list state inherited from
' ListBaseViewModelCollection. Each _ColLabel property resolves its caption on every read,
' preferring a user-defined label and falling back to a language string.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core.Extensions

''' <summary>
''' The generic argument fixes the item type, so VmList and the refresh helpers from the base class
''' work on Resource_SelectByTeacherIDViewModel.
''' </summary>
Public Class Resource_SelectByTeacherIDViewModelCollection
    Inherits ListBaseViewModelCollection(Of Resource_SelectByTeacherIDViewModel)

#Region "Constructors"

    ''' <summary>
    ''' Stand-alone form. It marks the collection as not a dependency view model before
    ''' InitialiseViewModel runs, so that setting is already in place during initialisation.
    ''' </summary>
    Public Sub New()
        IsDependancyViewModel = False
        InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Child form, used under another view model. Root and parent are recorded and ComplexViewModel
    ''' is cleared before InitialiseViewModel, so initialisation runs with the hierarchy already
    ''' set. IsDependancyViewModel is not assigned here and keeps whatever value the base class
    ''' gives it.
    ''' </summary>
    Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel)
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = False

        InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Wraps a single model in a new item view model owned by this collection and returns it.
    ''' Nothing here puts the item into VmList, and unlike LoadListAsync it does not await
    ''' InitialiseDataloadAsync.
    ''' </summary>
    Public Function Add(ByVal Resource_SelectByTeacherIDModel As Models.Resource_SelectByTeacherIDModel) As Resource_SelectByTeacherIDViewModel
        Dim vm = New Resource_SelectByTeacherIDViewModel(Me, True) With {.ItemModel = Resource_SelectByTeacherIDModel}
        Return vm
    End Function

#End Region

#Region "Column Labels Properties"

    ''' <summary>
    ''' Every caption below follows the same pattern and is recomputed on each get. UserGetLabelDsc
    ''' is asked for a user label under the column key; when it returns False, the caption comes
    ''' from XperiosLanguage using the same key and an English default. For example, with no user
    ''' label for Archive, the result is the language string for Archive, with Archive as the
    ''' default text.
    ''' </summary>
    Public ReadOnly Property Archive_ColLabel As String
        Get
            Dim lRetStr As String = ""
            If UserGetLabelDsc("Archive", lRetStr) = False Then
                lRetStr = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return lRetStr
        End Get
    End Property
    Public ReadOnly Property DateLastStockTake_ColLabel As String
        Get
            Dim lRetStr As String = ""
            If UserGetLabelDsc("DateLastStockTake", lRetStr) = False Then
                lRetStr = XperiosLanguage.GetLanguageString("DateLastStockTake", "Date Last Stock Take")
            End If
            Return lRetStr
        End Get
    End Property
    Public ReadOnly Property DateProvided_ColLabel As String
        Get
            Dim lRetStr As String = ""
            If UserGetLabelDsc("DateProvided", lRetStr) = False Then
                lRetStr = XperiosLanguage.GetLanguageString("DateProvided", "Date Provided")
            End If
            Return lRetStr
        End Get
    End Property
    Public ReadOnly Property DebtorFirstName_ColLabel As String
        Get
            Dim lRetStr As String = ""
            If UserGetLabelDsc("DebtorFirstName", lRetStr) = False Then
                lRetStr = XperiosLanguage.GetLanguageString("DebtorFirstName", "Debtor First Name")
            End If
            Return lRetStr
        End Get
    End Property
    Public ReadOnly Property DebtorLastName_ColLabel As String
        Get
            Dim lRetStr As String = ""
            If UserGetLabelDsc("DebtorLastName", lRetStr) = False Then
                lRetStr = XperiosLanguage.GetLanguageString("DebtorLastName", "Debtor Last Name")
            End If
            Return lRetStr
        End Get
    End Property
    Public ReadOnly Property LocationSection_ColLabel As String
        Get
            Dim lRetStr As String = ""
            If UserGetLabelDsc("LocationSection", lRetStr) = False Then
                lRetStr = XperiosLanguage.GetLanguageString("LocationSection", "Location Section")
            End If
            Return lRetStr
        End Get
    End Property
    Public ReadOnly Property Make_ColLabel As String
        Get
            Dim lRetStr As String = ""
            If UserGetLabelDsc("Make", lRetStr) = False Then
                lRetStr = XperiosLanguage.GetLanguageString("Make", "Make")
            End If
            Return lRetStr
        End Get
    End Property
    Public ReadOnly Property Model_ColLabel As String
        Get
            Dim lRetStr As String = ""
            If UserGetLabelDsc("Model", lRetStr) = False Then
                lRetStr = XperiosLanguage.GetLanguageString("Model", "Model")
            End If
            Return lRetStr
        End Get
    End Property
    Public ReadOnly Property PupilFirstName_ColLabel As String
        Get
            Dim lRetStr As String = ""
            If UserGetLabelDsc("PupilFirstName", lRetStr) = False Then
                lRetStr = XperiosLanguage.GetLanguageString("PupilFirstName", "Pupil First Name")
            End If
            Return lRetStr
        End Get
    End Property
    Public ReadOnly Property PupilLastName_ColLabel As String
        Get
            Dim lRetStr As String = ""
            If UserGetLabelDsc("PupilLastName", lRetStr) = False Then
                lRetStr = XperiosLanguage.GetLanguageString("PupilLastName", "Pupil Last Name")
            End If
            Return lRetStr
        End Get
    End Property
    Public ReadOnly Property RefID_ColLabel As String
        Get
            Dim lRetStr As String = ""
            If UserGetLabelDsc("RefID", lRetStr) = False Then
                lRetStr = XperiosLanguage.GetLanguageString("RefID", "Ref ID")
            End If
            Return lRetStr
        End Get
    End Property
    Public ReadOnly Property ResourceAssignment_ColLabel As String
        Get
            Dim lRetStr As String = ""
            If UserGetLabelDsc("ResourceAssignment", lRetStr) = False Then
                lRetStr = XperiosLanguage.GetLanguageString("ResourceAssignment", "Resource Assignment")
            End If
            Return lRetStr
        End Get
    End Property
    Public ReadOnly Property ResourceDsc_ColLabel As String
        Get
            Dim lRetStr As String = ""
            If UserGetLabelDsc("ResourceDsc", lRetStr) = False Then
                lRetStr = XperiosLanguage.GetLanguageString("ResourceDsc", "Resource")
            End If
            Return lRetStr
        End Get
    End Property
    Public ReadOnly Property ResourceGroup_ColLabel As String
        Get
            Dim lRetStr As String = ""
            If UserGetLabelDsc("ResourceGroup", lRetStr) = False Then
                lRetStr = XperiosLanguage.GetLanguageString("ResourceGroup", "Resource Group")
            End If
            Return lRetStr
        End Get
    End Property
    ''' <summary>
    ''' Shares the default caption Resource Group with ResourceGroup_ColLabel and differs only in
    ''' the key, so only a user label or language entry can tell the two columns apart.
    ''' </summary>
    Public ReadOnly Property ResourceGroupDsc_ColLabel As String
        Get
            Dim lRetStr As String = ""
            If UserGetLabelDsc("ResourceGroupDsc", lRetStr) = False Then
                lRetStr = XperiosLanguage.GetLanguageString("ResourceGroupDsc", "Resource Group")
            End If
            Return lRetStr
        End Get
    End Property
    Public ReadOnly Property ResourceID_ColLabel As String
        Get
            Dim lRetStr As String = ""
            If UserGetLabelDsc("ResourceID", lRetStr) = False Then
                lRetStr = XperiosLanguage.GetLanguageString("ResourceID", "Resource ID")
            End If
            Return lRetStr
        End Get
    End Property
    Public ReadOnly Property ResourceStatus_ColLabel As String
        Get
            Dim lRetStr As String = ""
            If UserGetLabelDsc("ResourceStatus", lRetStr) = False Then
                lRetStr = XperiosLanguage.GetLanguageString("ResourceStatus", "Resource Status")
            End If
            Return lRetStr
        End Get
    End Property
    Public ReadOnly Property ResourceType_ColLabel As String
        Get
            Dim lRetStr As String = ""
            If UserGetLabelDsc("ResourceType", lRetStr) = False Then
                lRetStr = XperiosLanguage.GetLanguageString("ResourceType", "Resource Type")
            End If
            Return lRetStr
        End Get
    End Property
    ''' <summary>
    ''' Shares the default caption Resource Type with ResourceType_ColLabel and differs only in the
    ''' key, so only a user label or language entry can tell the two columns apart.
    ''' </summary>
    Public ReadOnly Property ResourceTypeDsc_ColLabel As String
        Get
            Dim lRetStr As String = ""
            If UserGetLabelDsc("ResourceTypeDsc", lRetStr) = False Then
                lRetStr = XperiosLanguage.GetLanguageString("ResourceTypeDsc", "Resource Type")
            End If
            Return lRetStr
        End Get
    End Property
    Public ReadOnly Property SchoolName_ColLabel As String
        Get
            Dim lRetStr As String = ""
            If UserGetLabelDsc("SchoolName", lRetStr) = False Then
                lRetStr = XperiosLanguage.GetLanguageString("SchoolName", "School Name")
            End If
            Return lRetStr
        End Get
    End Property
    Public ReadOnly Property TeacherID_ColLabel As String
        Get
            Dim lRetStr As String = ""
            If UserGetLabelDsc("TeacherID", lRetStr) = False Then
                lRetStr = XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
            End If
            Return lRetStr
        End Get
    End Property
    Public ReadOnly Property Variation_ColLabel As String
        Get
            Dim lRetStr As String = ""
            If UserGetLabelDsc("Variation", lRetStr) = False Then
                lRetStr = XperiosLanguage.GetLanguageString("Variation", "Variation")
            End If
            Return lRetStr
        End Get
    End Property

#End Region

#Region "Methods"

    ''' <summary>
    ''' Creates a new ResourceProxy on each call and fetches the rows for the given teacher. It
    ''' loads them into the collection, then returns the raw reply so the caller can still check
    ''' Success and the model list after the collection has been updated.
    ''' </summary>
    Public Async Function GetItemsAsync(TeacherID As Guid) As Task(Of ServerModelListReplyContext(Of Resource_SelectByTeacherIDModel))
        Dim ServerReply = Await (New ResourceProxy(UseMaster, False)).SelectByTeacherIDAsync(
            TeacherID)

        Await LoadListAsync(ServerReply)

        Return ServerReply
    End Function

    ''' <summary>
    ''' Only a successful reply replaces the contents. A failed reply leaves the existing items in
    ''' place but still reaches the refresh at the end.
    ''' </summary>
    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of Resource_SelectByTeacherIDModel)) As Task
        If ServerReply.Success Then
            ' Clearing first means rows from an earlier load are not mixed with the new ones.
            VmList.Clear()

            For Each mdl In ServerReply.ModelList
                ' Each item is created with this collection as owner and its model attached. Its
                ' data load is awaited before the next item starts, so items initialise one at a
                ' time in reply order.
                Dim vm = New Resource_SelectByTeacherIDViewModel(Me, True) With {.ItemModel = mdl}
                Await vm.InitialiseDataloadAsync()
            Next

            ' Raised once after the whole loop rather than per item, so bindings on VmList update
            ' a single time per load.
            RaisePropertyChanged("VmList")
        End If

        ' Runs whether or not the reply succeeded and asks for the current record to be placed at
        ' TopOfList. The list is repositioned even when its contents were left unchanged.
        RefreshCollectionList(SetCurrentRecordEnum.TopOfList)
    End Function

#End Region

End Class
