' Fetches prospectus rows selected by partner attributes from a server proxy, wraps each returned
' model in an item view model, and supplies localised column header text for showing them.
' GetItemsAsync calls the proxy and hands the reply to LoadListAsync, which can clear VmList, then
' builds and initialises an item per model, raises a change notice for VmList and refreshes the
' collection list. Each label property first asks UserGetLabelDsc for a user-defined description
' and falls back to XperiosLanguage.GetLanguageString with a built-in English default. Both
' constructors set their framework flags before calling InitialiseViewModel last.
Imports Tortenix.Xperios.Core

Public Class Prospectus_SelectByPartnerAttributesViewModelCollection
    Inherits ListBaseViewModelCollection (Of Prospectus_SelectByPartnerAttributesViewModel)

#Region " Constructors "

    ''' <summary>
    ''' Parameterless constructor: IsDependancyViewModel is set to False before InitialiseViewModel
    ''' runs, so anything initialisation reads from that flag already sees False.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        IsDependancyViewModel = False

        InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Constructor for use inside a larger view model tree: it records the root and parent, then
    ''' marks the collection as not complex before initialising. Unlike the parameterless
    ''' constructor it does not touch IsDependancyViewModel, so that flag keeps whatever value the
    ''' base gives it.
    ''' </summary>
    Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel)
        MyBase.New()

        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel

        Me.ComplexViewModel = False
        InitialiseViewModel()
    End Sub

#End Region

#Region " Framwework Overrides "

    ''' <summary>
    ''' Wraps an existing model in a new item view model, passing this collection and True to the
    ''' item constructor and assigning ItemModel through the object initialiser. The method returns
    ''' the item without adding it to VmList itself and without calling InitialiseDataloadAsync,
    ''' unlike the loading path in LoadListAsync.
    ''' </summary>
    Public Overloads Function Add(ByVal Prospectus_SelectByPartnerAttributesModel As Models.Prospectus_SelectByPartnerAttributesModel) As Prospectus_SelectByPartnerAttributesViewModel
        Return New Prospectus_SelectByPartnerAttributesViewModel(Me, True) With {.ItemModel = Prospectus_SelectByPartnerAttributesModel}
    End Function

#End Region

#Region " Labels "

    ''' <summary>
    ''' Every label property below follows this pattern: the key is the property name without
    ''' _ColLabel, UserGetLabelDsc may supply a user-defined description through UserDescription,
    ''' and only when it returns False is the language lookup used. For example, if no user label
    ''' exists for "Activity", the result is GetLanguageString("Activity", "Activity"), whose second
    ''' argument is the default text.
    ''' </summary>
    Public ReadOnly Property Activity_ColLabel As String
        Get
            Dim UserDescription As String = ""

            If Not UserGetLabelDsc("Activity", UserDescription) Then
                UserDescription = XperiosLanguage.GetLanguageString("Activity", "Activity")
            End If

            Return UserDescription
        End Get
    End Property

    ''' <summary>
    ''' The default text here is the same as for Activity_ColLabel, so both columns show the same
    ''' header unless a user label or language entry tells them apart.
    ''' </summary>
    Public ReadOnly Property ActivityDsc_ColLabel As String
        Get
            Dim UserDescription As String = ""

            If Not UserGetLabelDsc("ActivityDsc", UserDescription) Then
                UserDescription = XperiosLanguage.GetLanguageString("ActivityDsc", "Activity")
            End If

            Return UserDescription
        End Get
    End Property

    Public ReadOnly Property ActivityGroup_ColLabel As String
        Get
            Dim UserDescription As String = ""

            If Not UserGetLabelDsc("ActivityGroup", UserDescription) Then
                UserDescription = XperiosLanguage.GetLanguageString("ActivityGroup", "Activity Group")
            End If

            Return UserDescription
        End Get
    End Property

    ''' <summary>
    ''' Shares the default "Activity Group" with ActivityGroup_ColLabel; only a user or language
    ''' entry under the "ActivityGroupDsc" key gives this column a distinct header.
    ''' </summary>
    Public ReadOnly Property ActivityGroupDsc_ColLabel As String
        Get
            Dim UserDescription As String = ""

            If Not UserGetLabelDsc("ActivityGroupDsc", UserDescription) Then
                UserDescription = XperiosLanguage.GetLanguageString("ActivityGroupDsc", "Activity Group")
            End If

            Return UserDescription
        End Get
    End Property

    Public ReadOnly Property ActivityRate1_ColLabel As String
        Get
            Dim UserDescription As String = ""

            If Not UserGetLabelDsc("ActivityRate1", UserDescription) Then
                UserDescription = XperiosLanguage.GetLanguageString("ActivityRate1", "Activity Rate 1")
            End If

            Return UserDescription
        End Get
    End Property

    ''' <summary>
    ''' Like the other Dsc columns, the default matches the header of the code column it describes
    ''' ("Activity Rate 1").
    ''' </summary>
    Public ReadOnly Property ActivityRate1Dsc_ColLabel As String
        Get
            Dim UserDescription As String = ""

            If Not UserGetLabelDsc("ActivityRate1Dsc", UserDescription) Then
                UserDescription = XperiosLanguage.GetLanguageString("ActivityRate1Dsc", "Activity Rate 1")
            End If

            Return UserDescription
        End Get
    End Property

    Public ReadOnly Property ActivityRateChargeBasis_ColLabel As String
        Get
            Dim UserDescription As String = ""

            If Not UserGetLabelDsc("ActivityRateChargeBasis", UserDescription) Then
                UserDescription = XperiosLanguage.GetLanguageString("ActivityRateChargeBasis", "Activity Rate Charge Basis")
            End If

            Return UserDescription
        End Get
    End Property

    Public ReadOnly Property AgeFrom_ColLabel As String
        Get
            Dim UserDescription As String = ""

            If Not UserGetLabelDsc("AgeFrom", UserDescription) Then
                UserDescription = XperiosLanguage.GetLanguageString("AgeFrom", "Age From")
            End If

            Return UserDescription
        End Get
    End Property

    Public ReadOnly Property AgeTo_ColLabel As String
        Get
            Dim UserDescription As String = ""

            If Not UserGetLabelDsc("AgeTo", UserDescription) Then
                UserDescription = XperiosLanguage.GetLanguageString("AgeTo", "Age To")
            End If

            Return UserDescription
        End Get
    End Property

    Public ReadOnly Property DescriptionDetail_ColLabel As String
        Get
            Dim UserDescription As String = ""

            If Not UserGetLabelDsc("DescriptionDetail", UserDescription) Then
                UserDescription = XperiosLanguage.GetLanguageString("DescriptionDetail", "Description Detail")
            End If

            Return UserDescription
        End Get
    End Property

    Public ReadOnly Property FirstName_ColLabel As String
        Get
            Dim UserDescription As String = ""

            If Not UserGetLabelDsc("FirstName", UserDescription) Then
                UserDescription = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If

            Return UserDescription
        End Get
    End Property

    Public ReadOnly Property Frequency_ColLabel As String
        Get
            Dim UserDescription As String = ""

            If Not UserGetLabelDsc("Frequency", UserDescription) Then
                UserDescription = XperiosLanguage.GetLanguageString("Frequency", "Frequency")
            End If

            Return UserDescription
        End Get
    End Property

    Public ReadOnly Property LastName_ColLabel As String
        Get
            Dim UserDescription As String = ""

            If Not UserGetLabelDsc("LastName", UserDescription) Then
                UserDescription = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If

            Return UserDescription
        End Get
    End Property

    Public ReadOnly Property LinkedToTerms_ColLabel As String
        Get
            Dim UserDescription As String = ""

            If Not UserGetLabelDsc("LinkedToTerms", UserDescription) Then
                UserDescription = XperiosLanguage.GetLanguageString("LinkedToTerms", "Linked To Terms")
            End If

            Return UserDescription
        End Get
    End Property

    Public ReadOnly Property MaximumFrequencyUnit_ColLabel As String
        Get
            Dim UserDescription As String = ""

            If Not UserGetLabelDsc("MaximumFrequencyUnit", UserDescription) Then
                UserDescription = XperiosLanguage.GetLanguageString("MaximumFrequencyUnit", "Maximum Frequency Unit")
            End If

            Return UserDescription
        End Get
    End Property

    Public ReadOnly Property MinimumFrequencyUnit_ColLabel As String
        Get
            Dim UserDescription As String = ""

            If Not UserGetLabelDsc("MinimumFrequencyUnit", UserDescription) Then
                UserDescription = XperiosLanguage.GetLanguageString("MinimumFrequencyUnit", "Minimum Frequency Unit")
            End If

            Return UserDescription
        End Get
    End Property

    ''' <summary>
    ''' The key keeps the upper-case URL of the property name, so a user label or language entry has
    ''' to use "MoreInfoURL" exactly as written here.
    ''' </summary>
    Public ReadOnly Property MoreInfoURL_ColLabel As String
        Get
            Dim UserDescription As String = ""

            If Not UserGetLabelDsc("MoreInfoURL", UserDescription) Then
                UserDescription = XperiosLanguage.GetLanguageString("MoreInfoURL", "More Info URL")
            End If

            Return UserDescription
        End Get
    End Property

    Public ReadOnly Property Prospectus_ColLabel As String
        Get
            Dim UserDescription As String = ""

            If Not UserGetLabelDsc("Prospectus", UserDescription) Then
                UserDescription = XperiosLanguage.GetLanguageString("Prospectus", "Prospectus")
            End If

            Return UserDescription
        End Get
    End Property

    ''' <summary>
    ''' Defaults to "Prospectus", the same text as Prospectus_ColLabel, so the two headers match
    ''' unless overridden.
    ''' </summary>
    Public ReadOnly Property ProspectusDsc_ColLabel As String
        Get
            Dim UserDescription As String = ""

            If Not UserGetLabelDsc("ProspectusDsc", UserDescription) Then
                UserDescription = XperiosLanguage.GetLanguageString("ProspectusDsc", "Prospectus")
            End If

            Return UserDescription
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_ColLabel As String
        Get
            Dim UserDescription As String = ""

            If Not UserGetLabelDsc("ProspectusItem", UserDescription) Then
                UserDescription = XperiosLanguage.GetLanguageString("ProspectusItem", "Prospectus Item")
            End If

            Return UserDescription
        End Get
    End Property

    Public ReadOnly Property PurchaseNotes_ColLabel As String
        Get
            Dim UserDescription As String = ""

            If Not UserGetLabelDsc("PurchaseNotes", UserDescription) Then
                UserDescription = XperiosLanguage.GetLanguageString("PurchaseNotes", "Purchase Notes")
            End If

            Return UserDescription
        End Get
    End Property

    Public ReadOnly Property RequiresQuantity_ColLabel As String
        Get
            Dim UserDescription As String = ""

            If Not UserGetLabelDsc("RequiresQuantity", UserDescription) Then
                UserDescription = XperiosLanguage.GetLanguageString("RequiresQuantity", "Requires Quantity")
            End If

            Return UserDescription
        End Get
    End Property

    Public ReadOnly Property StartDateOption_ColLabel As String
        Get
            Dim UserDescription As String = ""

            If Not UserGetLabelDsc("StartDateOption", UserDescription) Then
                UserDescription = XperiosLanguage.GetLanguageString("StartDateOption", "Start Date Option")
            End If

            Return UserDescription
        End Get
    End Property

    Public ReadOnly Property TeacherApprovalRequired_ColLabel As String
        Get
            Dim UserDescription As String = ""

            If Not UserGetLabelDsc("TeacherApprovalRequired", UserDescription) Then
                UserDescription = XperiosLanguage.GetLanguageString("TeacherApprovalRequired", "Teacher Approval Required")
            End If

            Return UserDescription
        End Get
    End Property

    Public ReadOnly Property TeacherID_ColLabel As String
        Get
            Dim UserDescription As String = ""

            If Not UserGetLabelDsc("TeacherID", UserDescription) Then
                UserDescription = XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
            End If

            Return UserDescription
        End Get
    End Property

    ''' <summary>
    ''' Term1Sessions through Term6Sessions each use their own key, so every term column can be
    ''' relabelled separately; a seventh term would need another property in the same form.
    ''' </summary>
    Public ReadOnly Property Term1Sessions_ColLabel As String
        Get
            Dim UserDescription As String = ""

            If Not UserGetLabelDsc("Term1Sessions", UserDescription) Then
                UserDescription = XperiosLanguage.GetLanguageString("Term1Sessions", "Term 1 Sessions")
            End If

            Return UserDescription
        End Get
    End Property

    Public ReadOnly Property Term2Sessions_ColLabel As String
        Get
            Dim UserDescription As String = ""

            If Not UserGetLabelDsc("Term2Sessions", UserDescription) Then
                UserDescription = XperiosLanguage.GetLanguageString("Term2Sessions", "Term 2 Sessions")
            End If

            Return UserDescription
        End Get
    End Property

    Public ReadOnly Property Term3Sessions_ColLabel As String
        Get
            Dim UserDescription As String = ""

            If Not UserGetLabelDsc("Term3Sessions", UserDescription) Then
                UserDescription = XperiosLanguage.GetLanguageString("Term3Sessions", "Term 3 Sessions")
            End If

            Return UserDescription
        End Get
    End Property

    Public ReadOnly Property Term4Sessions_ColLabel As String
        Get
            Dim UserDescription As String = ""

            If Not UserGetLabelDsc("Term4Sessions", UserDescription) Then
                UserDescription = XperiosLanguage.GetLanguageString("Term4Sessions", "Term 4 Sessions")
            End If

            Return UserDescription
        End Get
    End Property

    Public ReadOnly Property Term5Sessions_ColLabel As String
        Get
            Dim UserDescription As String = ""

            If Not UserGetLabelDsc("Term5Sessions", UserDescription) Then
                UserDescription = XperiosLanguage.GetLanguageString("Term5Sessions", "Term 5 Sessions")
            End If

            Return UserDescription
        End Get
    End Property

    Public ReadOnly Property Term6Sessions_ColLabel As String
        Get
            Dim UserDescription As String = ""

            If Not UserGetLabelDsc("Term6Sessions", UserDescription) Then
                UserDescription = XperiosLanguage.GetLanguageString("Term6Sessions", "Term 6 Sessions")
            End If

            Return UserDescription
        End Get
    End Property

    ''' <summary>
    ''' Last of the label properties; it follows the same user-label-then-language-lookup order as
    ''' the rest.
    ''' </summary>
    Public ReadOnly Property Title_ColLabel As String
        Get
            Dim UserDescription As String = ""

            If Not UserGetLabelDsc("Title", UserDescription) Then
                UserDescription = XperiosLanguage.GetLanguageString("Title", "Title")
            End If

            Return UserDescription
        End Get
    End Property

#End Region

#Region " Server Methods "

    ''' <summary>
    ''' Queries the server with four Guid filters and a language code and loads the result into this
    ''' collection before returning. ClearList defaults to False, so by default the new items are
    ''' added after any already in VmList. The reply is returned whether or not it succeeded, so
    ''' callers can check Success themselves.
    ''' </summary>
    Public Async Function GetItemsAsync(ByVal ServiceType As Guid, ByVal BusinessType As Guid, ByVal SchoolType As Guid, ByVal SchoolCategory As Guid, ByVal LanguageCode As String, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of Models.Prospectus_SelectByPartnerAttributesModel))

        Dim ServerReply As ServerModelListReplyContext(Of Models.Prospectus_SelectByPartnerAttributesModel)
        ' A new ProspectusProxy is built for each call from the current UseMaster value and False,
        ' and the filters are passed by name so their order cannot be mixed up.
        ServerReply = Await New DataProxy.ProspectusProxy(UseMaster, False).SelectByPartnerAttributesAsync(ServiceType:=ServiceType, BusinessType:=BusinessType, SchoolType:=SchoolType, SchoolCategory:=SchoolCategory, LanguageCode:=LanguageCode)

        ' Awaited before the return, so when the caller gets the reply the list has already been
        ' filled and refreshed.
        Await LoadListAsync(ServerReply, ClearList)
        Return ServerReply
    End Function

    ''' <summary>
    ''' Turns a server reply into item view models. When the reply fails, VmList is left as it was,
    ''' but the collection list is still refreshed.
    ''' </summary>
    Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of Models.Prospectus_SelectByPartnerAttributesModel), ByVal ClearList As Boolean) As Task
        If ServerReply.Success Then

            If ClearList Then
                ' Only a successful reply can clear the list, so a failed call with ClearList True
                ' keeps the old items.
                VmList.Clear()
            End If

            ' Items are built one at a time in the order of ModelList, each awaited before the
            ' next. If one initialisation throws, the loop stops and neither the VmList notice nor
            ' the refresh below runs.
            For Each ItemModel In ServerReply.ModelList
                ' ItemModel is set in the object initialiser, so the model is already in place
                ' when InitialiseDataloadAsync runs on the new item.
                Await New Prospectus_SelectByPartnerAttributesViewModel(Me, True) With {.ItemModel = ItemModel}.InitialiseDataloadAsync()
            Next ItemModel

            ' A single VmList change notice is raised after the whole batch, not one per item, and
            ' only on success.
            RaisePropertyChanged("VmList")
        End If

        ' Runs whether the reply succeeded or not, so the displayed collection is refreshed after
        ' every load attempt.
        RefreshCollectionList()
    End Function

#End Region

End Class
