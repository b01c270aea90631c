' Holds the viewmodels for groups returned by an online-availability query filtered by service
' type, and supplies the column header labels used to display them. Callers await GetItemsAsync
' with a service type Guid. It fetches the rows through GroupProxy, rebuilds the list from the
' reply and returns the reply so the caller can check Success. Each header label prefers a
' user-defined description and falls back to a language string with an English default. Both
' constructors do their own setup before calling InitialiseViewModel.
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core.DataEnums

Public Class Group_SelectOnLineAvailabilityViewModelCollection
    Inherits ListBaseViewModelCollection(Of Group_SelectOnLineAvailabilityViewModel)

#Region "Constructors"

    Public Sub New()

        'construct without a parent or root viewmodel so the viewmodel is standalone

        IsDependancyViewModel = False
        ' Initialisation is called only after the dependency flag has been assigned.
        InitialiseViewModel()

    End Sub

    ' constructor used for granny|mother|child relations

    Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel)

        ' Root and parent links are set, and ComplexViewModel switched off, before
        ' InitialiseViewModel runs.
        Me.SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        MyBase.ComplexViewModel = False
        InitialiseViewModel()

    End Sub

    ''' <summary>
    ''' Builds a viewmodel tied to this collection, passing True to its constructor, and returns it
    ''' with the given model assigned as ItemModel.
    ''' </summary>
    Public Function Add(ByVal Group_SelectOnLineAvailabilityModel As Group_SelectOnLineAvailabilityModel) As Group_SelectOnLineAvailabilityViewModel

        Return New Group_SelectOnLineAvailabilityViewModel(Me, True) With {.ItemModel = Group_SelectOnLineAvailabilityModel}

    End Function

#End Region

    Public ReadOnly Property ActivityLevel_ColLabel As String
        Get

            Dim lVar As String = ""
            ' UserGetLabelDsc fills lVar and returns True when a user label exists. Otherwise the
            ' language lookup is used: with no user label for AgeFrom, the key "AgeFrom" is looked
            ' up with "Age From" as the default text.
            If UserGetLabelDsc("ActivityLevel", lVar) = False Then lVar = XperiosLanguage.GetLanguageString("ActivityLevel", "Activity Level")

            Return lVar

        End Get
    End Property

    Public ReadOnly Property ActivitySection_ColLabel As String
        Get

            Dim lVar As String = ""
            If UserGetLabelDsc("ActivitySection", lVar) = False Then lVar = XperiosLanguage.GetLanguageString("ActivitySection", "Activity Section")

            Return lVar

        End Get
    End Property

    Public ReadOnly Property AgeFrom_ColLabel As String
        Get

            Dim lVar As String = ""
            If UserGetLabelDsc("AgeFrom", lVar) = False Then lVar = XperiosLanguage.GetLanguageString("AgeFrom", "Age From")

            Return lVar

        End Get
    End Property

    Public ReadOnly Property AgeTo_ColLabel As String
        Get

            Dim lVar As String = ""
            If UserGetLabelDsc("AgeTo", lVar) = False Then lVar = XperiosLanguage.GetLanguageString("AgeTo", "Age To")

            Return lVar

        End Get
    End Property

    Public ReadOnly Property Audience_ColLabel As String
        Get

            Dim lVar As String = ""
            If UserGetLabelDsc("Audience", lVar) = False Then lVar = XperiosLanguage.GetLanguageString("Audience", "Audience")

            Return lVar

        End Get
    End Property

    Public ReadOnly Property ContactName_ColLabel As String
        Get

            Dim lVar As String = ""
            If UserGetLabelDsc("ContactName", lVar) = False Then lVar = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")

            Return lVar

        End Get
    End Property

    Public ReadOnly Property FullDsc_ColLabel As String
        Get

            Dim lVar As String = ""
            ' The default here is the short text "Full" rather than a spaced form of the key.
            If UserGetLabelDsc("FullDsc", lVar) = False Then lVar = XperiosLanguage.GetLanguageString("FullDsc", "Full")

            Return lVar

        End Get
    End Property

    Public ReadOnly Property GroupDsc_ColLabel As String
        Get

            Dim lVar As String = ""
            If UserGetLabelDsc("GroupDsc", lVar) = False Then lVar = XperiosLanguage.GetLanguageString("GroupDsc", "Group")

            Return lVar

        End Get
    End Property

    Public ReadOnly Property GroupID_ColLabel As String
        Get

            Dim lVar As String = ""
            If UserGetLabelDsc("GroupID", lVar) = False Then lVar = XperiosLanguage.GetLanguageString("GroupID", "Group ID")

            Return lVar

        End Get
    End Property

    Public ReadOnly Property MinimumRequirements_ColLabel As String
        Get

            Dim lVar As String = ""
            If UserGetLabelDsc("MinimumRequirements", lVar) = False Then lVar = XperiosLanguage.GetLanguageString("MinimumRequirements", "Minimum Requirements")

            Return lVar

        End Get
    End Property

    Public ReadOnly Property ServiceType_ColLabel As String
        Get

            Dim lVar As String = ""
            If UserGetLabelDsc("ServiceType", lVar) = False Then lVar = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")

            Return lVar

        End Get
    End Property


#Region "properties and methods manually adjusted to support specialised data loads"
    Public Async Function GetItemsAsync(ByVal ServiceType As Guid) As Task(Of ServerModelListReplyContext(Of Group_SelectOnLineAvailabilityModel))

        ' UseMaster is passed through to the proxy, and the service type Guid is the only filter
        ' sent to the query.
        Dim ServerReply = Await New GroupProxy(UseMaster, False).SelectOnLineAvailabilityAsync(ServiceType)
        ' The list is rebuilt before the reply is returned, so the caller sees the refreshed
        ' collection when the await completes.
        Await LoadListAsync(ServerReply)
        Return ServerReply

    End Function

    Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of Group_SelectOnLineAvailabilityModel)) As Task

        ' On a failed reply the existing items are kept and only the refresh at the end runs.
        If ServerReply.Success Then

            ' A successful reply with an empty ModelList leaves the collection empty.
            VmList.Clear()

            For Each item As Group_SelectOnLineAvailabilityModel In ServerReply.ModelList

                ' Each viewmodel is built the same way as in Add, and its data load is awaited
                ' before the next item starts, so items load one at a time in reply order.
                Dim oViewModel = New Group_SelectOnLineAvailabilityViewModel(Me, True) With {.ItemModel = item}
                Await oViewModel.InitialiseDataloadAsync()

            Next

            ' Raised once after the whole loop rather than per item.
            RaisePropertyChanged(NameOf(VmList))

        End If

        ' This runs on both success and failure, so the current record is reset to the first item,
        ' or to none when the list is empty.
        RefreshCollectionList(SetCurrentRecordEnum.FirstRecord) 'always call updatelist to set current record when data is cleared

    End Function


#End Region



End Class
