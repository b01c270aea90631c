' Presents the resource assignments returned for one teacher as a list of item view models, and
' supplies the column header text for a grid bound to them. A caller invokes GetItemsAsync with
' the teacher's Guid. It fetches rows through ResourceAssignmentProxy, and then LoadListAsync
' replaces VmList with one item view model per row and initialises each one in turn. LoadListAsync
' then raises the change notification and moves the current record to the first entry. Each
' *_ColLabel property resolves its header separately on every read: it prefers a user-defined
' label and otherwise falls back to a language string with an English default.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' Items are ResourceAssignment_SelectByTeacherIDViewModel instances. VmList and
''' RefreshCollectionList, used below, come from the ListBaseViewModelCollection base.
''' </summary>
Public Class ResourceAssignment_SelectByTeacherIDViewModelCollection
    Inherits ListBaseViewModelCollection(Of ResourceAssignment_SelectByTeacherIDViewModel)

    ''' <summary>
    ''' Standalone constructor. It clears IsDependancyViewModel before InitialiseViewModel runs, so
    ''' initialisation sees that flag already set.
    ''' </summary>
    Public Sub New()
        MyBase.New
        IsDependancyViewModel = False
        InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Constructor for use beneath other view models. The root and parent are recorded and
    ''' ComplexViewModel is cleared before InitialiseViewModel runs, so initialisation has these
    ''' links in place. IsDependancyViewModel keeps whatever value the base gives it.
    ''' </summary>
    Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel)
        MyBase.New()
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        ComplexViewModel = False
        InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Wraps one model in a new item view model, passing this collection and True to its
    ''' constructor, and returns it. Nothing here appends it to VmList; LoadListAsync builds its
    ''' items the same way.
    ''' </summary>
    Public Function Add(ResourceAssignment_SelectByTeacherIDModel As ResourceAssignment_SelectByTeacherIDModel) As ResourceAssignment_SelectByTeacherIDViewModel
        Return New ResourceAssignment_SelectByTeacherIDViewModel(Me, True) With {
        .ItemModel = ResourceAssignment_SelectByTeacherIDModel}
    End Function


    ''' <summary>
    ''' Every header property follows this pattern. When UserGetLabelDsc returns True, it has filled
    ''' Dsc with the user label, and the empty Then branch returns that label unchanged. Otherwise
    ''' the language string for the same key is used, with the second argument as its default.
    ''' Nothing is cached, so each read repeats the lookup.
    ''' </summary>
    Public ReadOnly Property Archive_ColLabel As String
        Get
            Dim Dsc = ""
            If UserGetLabelDsc("Archive", Dsc) Then
            Else
                Dsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return Dsc
        End Get
    End Property

    ''' <summary>
    ''' Example: with no user label for "DateAssigned", the header is the language string for that
    ''' key, or "Date Assigned" when no entry exists.
    ''' </summary>
    Public ReadOnly Property DateAssigned_ColLabel As String
        Get
            Dim Dsc = ""
            If UserGetLabelDsc("DateAssigned", Dsc) Then
            Else
                Dsc = XperiosLanguage.GetLanguageString("DateAssigned", "Date Assigned")
            End If
            Return Dsc
        End Get
    End Property

    Public ReadOnly Property DateLastStockTake_ColLabel As String
        Get
            Dim Dsc = ""
            If UserGetLabelDsc("DateLastStockTake", Dsc) Then
            Else
                Dsc = XperiosLanguage.GetLanguageString("DateLastStockTake", "Date Last Stock Take")
            End If
            Return Dsc
        End Get
    End Property

    Public ReadOnly Property DateProvided_ColLabel As String
        Get
            Dim Dsc = ""
            If UserGetLabelDsc("DateProvided", Dsc) Then
            Else
                Dsc = XperiosLanguage.GetLanguageString("DateProvided", "Date Provided")
            End If
            Return Dsc
        End Get
    End Property

    Public ReadOnly Property DateReturnDue_ColLabel As String
        Get
            Dim Dsc = ""
            If UserGetLabelDsc("DateReturnDue", Dsc) Then
            Else
                Dsc = XperiosLanguage.GetLanguageString("DateReturnDue", "Date Return Due")
            End If
            Return Dsc
        End Get
    End Property

    Public ReadOnly Property DebtorFirstName_ColLabel As String
        Get
            Dim Dsc = ""
            If UserGetLabelDsc("DebtorFirstName", Dsc) Then
            Else
                Dsc = XperiosLanguage.GetLanguageString("DebtorFirstName", "Debtor First Name")
            End If
            Return Dsc
        End Get
    End Property

    Public ReadOnly Property DebtorLastName_ColLabel As String
        Get
            Dim Dsc = ""
            If UserGetLabelDsc("DebtorLastName", Dsc) Then
            Else
                Dsc = XperiosLanguage.GetLanguageString("DebtorLastName", "Debtor Last Name")
            End If
            Return Dsc
        End Get
    End Property

    Public ReadOnly Property HireID_ColLabel As String
        Get
            Dim Dsc = ""
            If UserGetLabelDsc("HireID", Dsc) Then
            Else
                Dsc = XperiosLanguage.GetLanguageString("HireID", "Hire ID")
            End If
            Return Dsc
        End Get
    End Property

    Public ReadOnly Property LocationSection_ColLabel As String
        Get
            Dim Dsc = ""
            If UserGetLabelDsc("LocationSection", Dsc) Then
            Else
                Dsc = XperiosLanguage.GetLanguageString("LocationSection", "Location Section")
            End If
            Return Dsc
        End Get
    End Property

    Public ReadOnly Property Make_ColLabel As String
        Get
            Dim Dsc = ""
            If UserGetLabelDsc("Make", Dsc) Then
            Else
                Dsc = XperiosLanguage.GetLanguageString("Make", "Make")
            End If
            Return Dsc
        End Get
    End Property

    Public ReadOnly Property Model_ColLabel As String
        Get
            Dim Dsc = ""
            If UserGetLabelDsc("Model", Dsc) Then
            Else
                Dsc = XperiosLanguage.GetLanguageString("Model", "Model")
            End If
            Return Dsc
        End Get
    End Property

    Public ReadOnly Property Notes_ColLabel As String
        Get
            Dim Dsc = ""
            If UserGetLabelDsc("Notes", Dsc) Then
            Else
                Dsc = XperiosLanguage.GetLanguageString("Notes", "Notes")
            End If
            Return Dsc
        End Get
    End Property

    Public ReadOnly Property PupilFirstName_ColLabel As String
        Get
            Dim Dsc = ""
            If UserGetLabelDsc("PupilFirstName", Dsc) Then
            Else
                Dsc = XperiosLanguage.GetLanguageString("PupilFirstName", "Pupil First Name")
            End If
            Return Dsc
        End Get
    End Property

    Public ReadOnly Property PupilLastName_ColLabel As String
        Get
            Dim Dsc = ""
            If UserGetLabelDsc("PupilLastName", Dsc) Then
            Else
                Dsc = XperiosLanguage.GetLanguageString("PupilLastName", "Pupil Last Name")
            End If
            Return Dsc
        End Get
    End Property

    Public ReadOnly Property RefID_ColLabel As String
        Get
            Dim Dsc = ""
            If UserGetLabelDsc("RefID", Dsc) Then
            Else
                Dsc = XperiosLanguage.GetLanguageString("RefID", "Ref ID")
            End If
            Return Dsc
        End Get
    End Property

    Public ReadOnly Property ResourceAssignment_ColLabel As String
        Get
            Dim Dsc = ""
            If UserGetLabelDsc("ResourceAssignment", Dsc) Then
            Else
                Dsc = XperiosLanguage.GetLanguageString("ResourceAssignment", "Resource Assignment")
            End If
            Return Dsc
        End Get
    End Property

    ''' <summary>
    ''' The lookup key is ResourceDsc but the default text is just "Resource", so the key and the
    ''' header shown by default differ.
    ''' </summary>
    Public ReadOnly Property ResourceDsc_ColLabel As String
        Get
            Dim Dsc = ""
            If UserGetLabelDsc("ResourceDsc", Dsc) Then
            Else
                Dsc = XperiosLanguage.GetLanguageString("ResourceDsc", "Resource")
            End If
            Return Dsc
        End Get
    End Property

    Public ReadOnly Property ResourceGroup_ColLabel As String
        Get
            Dim Dsc = ""
            If UserGetLabelDsc("ResourceGroup", Dsc) Then
            Else
                Dsc = XperiosLanguage.GetLanguageString("ResourceGroup", "Resource Group")
            End If
            Return Dsc
        End Get
    End Property

    ''' <summary>
    ''' Defaults to the same "Resource Group" text as ResourceGroup_ColLabel. Only the lookup key
    ''' differs, so a user label or language entry can tell the two columns apart.
    ''' ResourceTypeDsc_ColLabel and ResourceType_ColLabel pair up the same way.
    ''' </summary>
    Public ReadOnly Property ResourceGroupDsc_ColLabel As String
        Get
            Dim Dsc = ""
            If UserGetLabelDsc("ResourceGroupDsc", Dsc) Then
            Else
                Dsc = XperiosLanguage.GetLanguageString("ResourceGroupDsc", "Resource Group")
            End If
            Return Dsc
        End Get
    End Property

    Public ReadOnly Property ResourceID_ColLabel As String
        Get
            Dim Dsc = ""
            If UserGetLabelDsc("ResourceID", Dsc) Then
            Else
                Dsc = XperiosLanguage.GetLanguageString("ResourceID", "Resource ID")
            End If
            Return Dsc
        End Get
    End Property

    Public ReadOnly Property ResourceRelationship_ColLabel As String
        Get
            Dim Dsc = ""
            If UserGetLabelDsc("ResourceRelationship", Dsc) Then
            Else
                Dsc = XperiosLanguage.GetLanguageString("ResourceRelationship", "Resource Relationship")
            End If
            Return Dsc
        End Get
    End Property

    Public ReadOnly Property ResourceStatus_ColLabel As String
        Get
            Dim Dsc = ""
            If UserGetLabelDsc("ResourceStatus", Dsc) Then
            Else
                Dsc = XperiosLanguage.GetLanguageString("ResourceStatus", "Resource Status")
            End If
            Return Dsc
        End Get
    End Property

    Public ReadOnly Property ResourceType_ColLabel As String
        Get
            Dim Dsc = ""
            If UserGetLabelDsc("ResourceType", Dsc) Then
            Else
                Dsc = XperiosLanguage.GetLanguageString("ResourceType", "Resource Type")
            End If
            Return Dsc
        End Get
    End Property

    Public ReadOnly Property ResourceTypeDsc_ColLabel As String
        Get
            Dim Dsc = ""
            If UserGetLabelDsc("ResourceTypeDsc", Dsc) Then
            Else
                Dsc = XperiosLanguage.GetLanguageString("ResourceTypeDsc", "Resource Type")
            End If
            Return Dsc
        End Get
    End Property

    Public ReadOnly Property SchoolName_ColLabel As String
        Get
            Dim Dsc = ""
            If UserGetLabelDsc("SchoolName", Dsc) Then
            Else
                Dsc = XperiosLanguage.GetLanguageString("SchoolName", "School Name")
            End If
            Return Dsc
        End Get
    End Property

    Public ReadOnly Property Variation_ColLabel As String
        Get
            Dim Dsc = ""
            If UserGetLabelDsc("Variation", Dsc) Then
            Else
                Dsc = XperiosLanguage.GetLanguageString("Variation", "Variation")
            End If
            Return Dsc
        End Get
    End Property

    ''' <summary>
    ''' Fetches and loads the rows for one teacher, then returns the raw reply so the caller can
    ''' check Success. By the time the caller gets the reply, the list has already been updated.
    ''' </summary>
    Public Async Function GetItemsAsync(ByVal TeacherID As Guid) As Task(Of ServerModelListReplyContext(Of ResourceAssignment_SelectByTeacherIDModel))
        ' A new proxy is created on every call, with UseMaster passed through and False as its
        ' second argument.
        Dim ServerReply As ServerModelListReplyContext(Of ResourceAssignment_SelectByTeacherIDModel) = Await New ResourceAssignmentProxy(UseMaster, False).SelectByTeacherIDAsync(TeacherID)
        ' This is awaited before returning, so the caller never receives the reply while VmList is
        ' still being rebuilt.
        Await LoadListAsync(ServerReply)
        Return ServerReply
    End Function

    ''' <summary>
    ''' Rebuilds VmList from a server reply. On failure the existing items stay as they were, but
    ''' the current record is still reset.
    ''' </summary>
    Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of ResourceAssignment_SelectByTeacherIDModel)) As Task

        If ServerReply.Success Then
            ' Clearing happens only after a successful reply, so a failed fetch does not empty a
            ' list that was loaded earlier.
            VmList.Clear()
            For Each itm In ServerReply.ModelList
                ' vItm is never added to VmList in this loop; the item receives this collection in
                ' its constructor, as in Add. An empty ModelList leaves VmList empty after the
                ' Clear.
                Dim vItm As New ResourceAssignment_SelectByTeacherIDViewModel(Me, True) With {
                .ItemModel = itm}
                ' Each item's data load is awaited before the next item is created, so items
                ' initialise one at a time in the reply's order.
                Await vItm.InitialiseDataloadAsync
            Next
            ' One notification after the loop, rather than one per item, tells bindings that the
            ' whole list changed.
            RaisePropertyChanged("VmList")
        End If
        ' Runs whether or not the reply succeeded, asking the base to make the first record
        ' current.
        RefreshCollectionList(SetCurrentRecordEnum.SetFirstRecord)
    End Function

End Class
