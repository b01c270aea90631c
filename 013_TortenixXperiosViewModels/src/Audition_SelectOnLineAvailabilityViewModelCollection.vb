' Exposes a list of Audition_SelectOnLineAvailabilityViewModel items plus column headings for a
' view. GetItemsAsync asks the AuditionProxy for rows matching a service type, then hands the
' reply to LoadListAsync, which rebuilds VmList, awaits each item's data load in turn and resets
' the current record to the first one. Each heading property asks UserGetLabelDsc first and falls
' back to a language string with an English default. Both constructors set their flags before
' calling InitialiseViewModel.
Imports System.ComponentModel
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core
Public Class Audition_SelectOnLineAvailabilityViewModelCollection
	Inherits ListBaseViewModelCollection(Of Audition_SelectOnLineAvailabilityViewModel)
#Region "Constructors"
    ''' <summary>
    ''' Standalone form: no root or parent is assigned, and IsDependancyViewModel is cleared before
    ''' InitialiseViewModel runs.
    ''' </summary>
    Public Sub New()
        Me.IsDependancyViewModel = False
        InitialiseViewModel()
    End Sub
    ''' <summary>
    ''' Child form: the root and parent links and the ComplexViewModel flag are set before
    ''' InitialiseViewModel so that initialisation sees them.
    ''' </summary>
    Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel)
        Me.SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = False
        InitialiseViewModel()
    End Sub
#End Region
#Region "Public Methods"
	''' <summary>
	''' Wraps a model in a new item view model tied to this collection. Unlike LoadListAsync, it
	''' does not await InitialiseDataloadAsync on the new item.
	''' </summary>
	Public Function Add(Audition_SelectOnLineAvailabilityModel As Audition_SelectOnLineAvailabilityModel) As Audition_SelectOnLineAvailabilityViewModel
		Return New Audition_SelectOnLineAvailabilityViewModel(Me, True) With {.ItemModel = Audition_SelectOnLineAvailabilityModel}
	End Function
#End Region
#Region "Label Methods"
    ''' <summary>
    ''' Heading pattern used by every label property: the return variable starts as an empty string
    ''' and is passed to UserGetLabelDsc. If that call returns True, whatever the variable then
    ''' holds is returned. Otherwise the language string for the same key is used, with the given
    ''' English text as default.
    ''' </summary>
    Public ReadOnly Property ActivityLevel_ColLabel As String
        Get
            ActivityLevel_ColLabel = ""
            If UserGetLabelDsc("ActivityLevel", ActivityLevel_ColLabel) Then
            Else
                ActivityLevel_ColLabel = XperiosLanguage.GetLanguageString("ActivityLevel", "Activity Level")
            End If
        End Get
    End Property
    Public ReadOnly Property ActivitySection_ColLabel As String
        Get
            ActivitySection_ColLabel = ""
            If UserGetLabelDsc("ActivitySection", ActivitySection_ColLabel) Then
            Else
                ActivitySection_ColLabel = XperiosLanguage.GetLanguageString("ActivitySection", "Activity Section")
            End If
        End Get
    End Property
    Public ReadOnly Property AgeFrom_ColLabel As String
        Get
            AgeFrom_ColLabel = ""
            If UserGetLabelDsc("AgeFrom", AgeFrom_ColLabel) Then
            Else
                AgeFrom_ColLabel = XperiosLanguage.GetLanguageString("AgeFrom", "Age From")
            End If
        End Get
    End Property
    Public ReadOnly Property AgeTo_ColLabel As String
        Get
            AgeTo_ColLabel = ""
            If UserGetLabelDsc("AgeTo", AgeTo_ColLabel) Then
            Else
                AgeTo_ColLabel = XperiosLanguage.GetLanguageString("AgeTo", "Age To")
            End If
        End Get
    End Property
    Public ReadOnly Property Audience_ColLabel As String
        Get
            Audience_ColLabel = ""
            If UserGetLabelDsc("Audience", Audience_ColLabel) Then
            Else
                Audience_ColLabel = XperiosLanguage.GetLanguageString("Audience", "Audience")
            End If
        End Get
    End Property
    Public ReadOnly Property Audition_ColLabel As String
        Get
            Audition_ColLabel = ""
            If UserGetLabelDsc("Audition", Audition_ColLabel) Then
            Else
                Audition_ColLabel = XperiosLanguage.GetLanguageString("Audition", "Audition")
            End If
        End Get
    End Property
    Public ReadOnly Property AuditionCode_ColLabel As String
        Get
            AuditionCode_ColLabel = ""
            If UserGetLabelDsc("AuditionCode", AuditionCode_ColLabel) Then
            Else
                AuditionCode_ColLabel = XperiosLanguage.GetLanguageString("AuditionCode", "Audition Code")
            End If
        End Get
    End Property
    ''' <summary>
    ''' The fallback text here is "Audition", the same as Audition_ColLabel, so both columns show
    ''' the same heading unless one is overridden.
    ''' </summary>
    Public ReadOnly Property AuditionDsc_ColLabel As String
        Get
            AuditionDsc_ColLabel = ""
            If UserGetLabelDsc("AuditionDsc", AuditionDsc_ColLabel) Then
            Else
                AuditionDsc_ColLabel = XperiosLanguage.GetLanguageString("AuditionDsc", "Audition")
            End If
        End Get
    End Property
    Public ReadOnly Property Cost_ColLabel As String
        Get
            Cost_ColLabel = ""
            If UserGetLabelDsc("Cost", Cost_ColLabel) Then
            Else
                Cost_ColLabel = XperiosLanguage.GetLanguageString("Cost", "Cost")
            End If
        End Get
    End Property
    Public ReadOnly Property EndDate_ColLabel As String
        Get
            EndDate_ColLabel = ""
            If UserGetLabelDsc("EndDate", EndDate_ColLabel) Then
            Else
                EndDate_ColLabel = XperiosLanguage.GetLanguageString("EndDate", "End Date")
            End If
        End Get
    End Property
    Public ReadOnly Property FullDsc_ColLabel As String
        Get
            FullDsc_ColLabel = ""
            If UserGetLabelDsc("FullDsc", FullDsc_ColLabel) Then
            Else
                ' The default text is just "Full", not a longer phrase built from the key.
                FullDsc_ColLabel = XperiosLanguage.GetLanguageString("FullDsc", "Full")
            End If
        End Get
    End Property
    Public ReadOnly Property MinimumRequirements_ColLabel As String
        Get
            MinimumRequirements_ColLabel = ""
            If UserGetLabelDsc("MinimumRequirements", MinimumRequirements_ColLabel) Then
            Else
                MinimumRequirements_ColLabel = XperiosLanguage.GetLanguageString("MinimumRequirements", "Minimum Requirements")
            End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_ColLabel As String
        Get
            ServiceType_ColLabel = ""
            If UserGetLabelDsc("ServiceType", ServiceType_ColLabel) Then
            Else
                ServiceType_ColLabel = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
        End Get
    End Property
    Public ReadOnly Property StartDate_ColLabel As String
        Get
            StartDate_ColLabel = ""
            If UserGetLabelDsc("StartDate", StartDate_ColLabel) Then
            Else
                StartDate_ColLabel = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
            End If
        End Get
    End Property
#End Region
#Region "ViewModel Methods for data"
    ''' <summary>	
    ''' Load data into ViewModelCollection based on the parameters returned and GetType.
    ''' </summary>
    ''' <param name="ServiceType">SelectOnLineAvailability has input Parameters.
    ''' </param> 
    Public Overloads Async Function GetItemsAsync(ServiceType As Guid) As Task(Of ServerModelListReplyContext(Of Audition_SelectOnLineAvailabilityModel))
        ' A new proxy is created on each call, passing UseMaster and False. Its reply is handed to
        ' LoadListAsync and then returned unchanged, so the caller can still check Success or
        ' inspect the rows after a failure.
        Dim ServerReply = Await (New AuditionProxy(UseMaster, False)).SelectOnLineAvailabilityAsync(ServiceType)
        Await LoadListAsync(ServerReply)
        Return ServerReply
    End Function
    Private Overloads Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of Audition_SelectOnLineAvailabilityModel)) As Task
        ' A failed reply skips the rebuild, so the items already in VmList stay as they were.
        If ServerReply.Success Then
            VmList.Clear()
            For Each Model In ServerReply.ModelList
                ' Items are loaded one after another; each InitialiseDataloadAsync finishes before
                ' the next model is wrapped. For example, three models mean three sequential
                ' awaits.
                Await (New Audition_SelectOnLineAvailabilityViewModel(Me, True) With {.ItemModel = Model}).InitialiseDataloadAsync
            Next
            ' Raised once after all items are added, rather than once per item.
            RaisePropertyChanged("VmList")
        End If
        ' This runs whether or not the reply succeeded, so the current record is reset to the
        ' first item even when the old list was kept.
        RefreshCollectionList(DataEnums.SetCurrentRecordEnum.First)
    End Function
#End Region
End Class
