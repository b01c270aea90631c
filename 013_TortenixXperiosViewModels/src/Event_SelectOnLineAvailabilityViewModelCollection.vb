' Fetches a list of online-availability records for one service type and wraps each record in a
' child view model. It also supplies display labels for each column. GetItemsAsync calls the event
' proxy, then hands the reply to LoadListAsync. LoadListAsync rebuilds VmList only when the reply
' succeeded, but RefreshCollectionList runs in both cases. Each label property first asks
' UserGetLabelDsc for a user-defined label and only falls back to the language lookup when that
' returns False.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class Event_SelectOnLineAvailabilityViewModelCollection
    Inherits ListBaseViewModelCollection(Of Event_SelectOnLineAvailabilityViewModel)

#Region " New "
    ''' <summary>
    ''' Marks the collection as not a dependency view model before running the shared
    ''' InitialiseViewModel, and sets no root or parent.
    ''' </summary>
    Public Sub New()
        IsDependancyViewModel = False
        InitialiseViewModel()
    End Sub
    ''' <summary>
    ''' Root and parent are set and ComplexViewModel is cleared before InitialiseViewModel runs. The
    ''' parameterless constructor does none of these steps.
    ''' </summary>
    Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel)
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        MyBase.ComplexViewModel = False
        InitialiseViewModel()
    End Sub
    ''' <summary>
    ''' Builds the item view model with the same (Me, True) arguments LoadListAsync uses. Unlike
    ''' that loop, it does not await InitialiseDataloadAsync, so the caller must handle any data
    ''' load.
    ''' </summary>
    Public Overloads Function Add(Event_SelectOnLineAvailabilityModel As Event_SelectOnLineAvailabilityModel) As Event_SelectOnLineAvailabilityViewModel
        Return New Event_SelectOnLineAvailabilityViewModel(Me, True) With {
            .ItemModel = Event_SelectOnLineAvailabilityModel
        }
    End Function
#End Region

    ''' <summary>
    ''' Every ColLabel property follows this pattern. When UserGetLabelDsc returns True, strDsc
    ''' keeps the text that call wrote into it. Otherwise GetLanguageString is given the field key
    ''' and an English text. For example, key "ActivityLevel" is paired with "Activity Level".
    ''' </summary>
    Public ReadOnly Property [ActivityLevel_ColLabel] As String
        Get
            Dim strDsc = ""
            If Not UserGetLabelDsc("ActivityLevel", strDsc) Then
                strDsc = XperiosLanguage.GetLanguageString("ActivityLevel", "Activity Level")
            End If
            Return strDsc
        End Get
    End Property
    Public ReadOnly Property [ActivitySection_ColLabel] As String
        Get
            Dim strDsc = ""
            If Not UserGetLabelDsc("ActivitySection", strDsc) Then
                strDsc = XperiosLanguage.GetLanguageString("ActivitySection", "Activity Section")
            End If
            Return strDsc
        End Get
    End Property
    Public ReadOnly Property [AgeFrom_ColLabel] As String
        Get
            Dim strDsc = ""
            If Not UserGetLabelDsc("AgeFrom", strDsc) Then
                strDsc = XperiosLanguage.GetLanguageString("AgeFrom", "Age From")
            End If
            Return strDsc
        End Get
    End Property
    Public ReadOnly Property [AgeTo_ColLabel] As String
        Get
            Dim strDsc = ""
            If Not UserGetLabelDsc("AgeTo", strDsc) Then
                strDsc = XperiosLanguage.GetLanguageString("AgeTo", "Age To")
            End If
            Return strDsc
        End Get
    End Property
    Public ReadOnly Property [Audience_ColLabel] As String
        Get
            Dim strDsc = ""
            If Not UserGetLabelDsc("Audience", strDsc) Then
                strDsc = XperiosLanguage.GetLanguageString("Audience", "Audience")
            End If
            Return strDsc
        End Get
    End Property
    Public ReadOnly Property [ContactName_ColLabel] As String
        Get
            Dim strDsc = ""
            If Not UserGetLabelDsc("ContactName", strDsc) Then
                strDsc = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            End If
            Return strDsc
        End Get
    End Property
    Public ReadOnly Property [Cost_ColLabel] As String
        Get
            Dim strDsc = ""
            If Not UserGetLabelDsc("Cost", strDsc) Then
                strDsc = XperiosLanguage.GetLanguageString("Cost", "Cost")
            End If
            Return strDsc
        End Get
    End Property
    Public ReadOnly Property [Deposit_ColLabel] As String
        Get
            Dim strDsc = ""
            If Not UserGetLabelDsc("Deposit", strDsc) Then
                strDsc = XperiosLanguage.GetLanguageString("Deposit", "Deposit")
            End If
            Return strDsc
        End Get
    End Property
    Public ReadOnly Property [EndDate_ColLabel] As String
        Get
            Dim strDsc = ""
            If Not UserGetLabelDsc("EndDate", strDsc) Then
                strDsc = XperiosLanguage.GetLanguageString("EndDate", "End Date")
            End If
            Return strDsc
        End Get
    End Property
    Public ReadOnly Property [EventCode_ColLabel] As String
        Get
            Dim strDsc = ""
            If Not UserGetLabelDsc("EventCode", strDsc) Then
                strDsc = XperiosLanguage.GetLanguageString("EventCode", "Event Code")
            End If
            Return strDsc
        End Get
    End Property
    ''' <summary>
    ''' The key and the English text differ here. "EventDsc" is paired with "Event", just as
    ''' "FullDsc" is paired with "Full" and "VenueDsc" with "Venue". Change one without the other
    ''' only on purpose.
    ''' </summary>
    Public ReadOnly Property [EventDsc_ColLabel] As String
        Get
            Dim strDsc = ""
            If Not UserGetLabelDsc("EventDsc", strDsc) Then
                strDsc = XperiosLanguage.GetLanguageString("EventDsc", "Event")
            End If
            Return strDsc
        End Get
    End Property
    Public ReadOnly Property [EventID_ColLabel] As String
        Get
            Dim strDsc = ""
            If Not UserGetLabelDsc("EventID", strDsc) Then
                strDsc = XperiosLanguage.GetLanguageString("EventID", "Event ID")
            End If
            Return strDsc
        End Get
    End Property
    Public ReadOnly Property [FullDsc_ColLabel] As String
        Get
            Dim strDsc = ""
            If Not UserGetLabelDsc("FullDsc", strDsc) Then
                strDsc = XperiosLanguage.GetLanguageString("FullDsc", "Full")
            End If
            Return strDsc
        End Get
    End Property
    Public ReadOnly Property [MinimumRequirements_ColLabel] As String
        Get
            Dim strDsc = ""
            If Not UserGetLabelDsc("MinimumRequirements", strDsc) Then
                strDsc = XperiosLanguage.GetLanguageString("MinimumRequirements", "Minimum Requirements")
            End If
            Return strDsc
        End Get
    End Property
    Public ReadOnly Property [ServiceType_ColLabel] As String
        Get
            Dim strDsc = ""
            If Not UserGetLabelDsc("ServiceType", strDsc) Then
                strDsc = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return strDsc
        End Get
    End Property
    Public ReadOnly Property [StartDate_ColLabel] As String
        Get
            Dim strDsc = ""
            If Not UserGetLabelDsc("StartDate", strDsc) Then
                strDsc = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
            End If
            Return strDsc
        End Get
    End Property
    Public ReadOnly Property [VenueDsc_ColLabel] As String
        Get
            Dim strDsc = ""
            If Not UserGetLabelDsc("VenueDsc", strDsc) Then
                strDsc = XperiosLanguage.GetLanguageString("VenueDsc", "Venue")
            End If
            Return strDsc
        End Get
    End Property

#Region " Get Table List "
    ''' <summary>
    ''' UseMaster is passed to the proxy constructor on each call. The raw reply is returned after
    ''' loading, so callers can check Success or other reply details themselves.
    ''' </summary>
    Public Overloads Async Function GetItemsAsync(ServiceType As Guid) As Task(Of ServerModelListReplyContext(Of Event_SelectOnLineAvailabilityModel))
        Dim ServerReply As ServerModelListReplyContext(Of Event_SelectOnLineAvailabilityModel) = Await New EventProxy(UseMaster).SelectOnLineAvailabilityAsync(ServiceType)
        Await LoadListAsync(ServerReply)
        Return ServerReply
    End Function
    Private Overloads Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of Event_SelectOnLineAvailabilityModel)) As Task
        ' On a failed reply VmList is not cleared, so the items from the previous load stay in
        ' place.
        If ServerReply.Success Then
            VmList.Clear()
            For Each ItemModel In ServerReply.ModelList
                ' Items are created and initialised one at a time, each awaited before the next
                ' starts. The loop itself never adds to VmList, so the constructor call with Me
                ' and True is the only step here through which items can reach the list.
                Await New Event_SelectOnLineAvailabilityViewModel(Me, True) With {.ItemModel = ItemModel}.InitialiseDataloadAsync()
            Next
            ' Raised once, after every item has finished its data load, rather than once per item.
            RaisePropertyChanged(NameOf(VmList))
        End If
        ' Sits outside the Success check, so it runs after failed replies too, even though the
        ' list was left unchanged.
        RefreshCollectionList()
    End Function
#End Region

End Class
