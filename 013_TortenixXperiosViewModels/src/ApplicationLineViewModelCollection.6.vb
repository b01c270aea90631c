' Fetches application line models through ApplicationLineProxy and loads them into this collection
' as view models. It can fetch a single line by ID, a page of lines, or all lines for an activity
' rate or an application. Each path hands the server reply back to the caller, who checks it for
' success. Lookups are loaded only when the collection is not a dependency view model.
Imports System.Runtime.CompilerServices
Imports System.Web
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.DataEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class ApplicationLineViewModelCollection

#Region "Public Methods"

    Public Async Function GetItemAsync(ID As Guid, ApplicationLineDependantsFlag As ApplicationLineDependantEnum) As Task(Of ServerReplyContext)

        Dim SRC As ServerModelReplyContext(Of ApplicationLineModel) = Await New ApplicationLineProxy(UseMaster, False).GetApplicationLineModelAsync(ID, ApplicationLineDependantsFlag)

        ' On a failed call or a missing model, the current list stays as it is and the reply is
        ' still returned.
        If SRC.Success AndAlso SRC.Model IsNot Nothing Then

            VmList.Clear()

            Dim NewVm As New ApplicationLineViewModel(Me, True, SRC.Model, Nothing, True)
            ' Initialisation is awaited before the consents are loaded, so they attach to a fully
            ' initialised view model.
            Await NewVm.InitialiseDataloadAsync()

            ' VB And is bitwise here, and any nonzero result counts as True, so consents load only
            ' when the ApplicationLineContactConsentModel bit is set in the flag.
            If ApplicationLineDependantsFlag And ApplicationLineDependantEnum.ApplicationLineContactConsentModel Then
                Await NewVm.ApplicationLineContactConsentViewModelCollection.LoadDependantListAsync(SRC.Model.ApplicationLineContactConsentModels)
            End If

            If Not IsDependancyViewModel Then
                LookupsLoaded = Await LoadLookupsAsync()
            End If

            ' Once the list holds only the new item, the refresh selects it as the current record.
            RefreshCollectionList(SetCurrentRecordEnum.First)

            RaisePropertyChanged(NameOf(VmList))
            RaisePropertyChanged(NameOf(VmFilteredList))

        End If

        Return SRC
    End Function

    Public Overloads Async Function GetListAsync(Offset As Integer, Take As Integer) As Task(Of ServerReplyContext)

        Dim SRC As ServerReplyContext

        Using DAL As New ApplicationLineProxy(UseMaster, False)

            Dim LSRC As ServerModelListReplyContext(Of ApplicationLineModel) = Await DAL.GetApplicationLineModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)
            ' The second argument is True only for the first page: Offset 0 gives True, while
            ' Offset 50 gives False.
            Await LoadListAsync(LSRC, Offset = 0)
            ' Converts the list reply so that callers get the plain ServerReplyContext this
            ' overload declares.
            SRC = LSRC.ToServerReplyContext

        End Using

        Return SRC
    End Function

    ''' <summary>
    ''' With the default mask of None, no dependants are asked for.
    ''' </summary>
    Public Async Function GetItemsByActivityRateAsync(ActivityRate As Guid, Optional IncludeApplicationLineDependantsMask As Integer = ApplicationLineDependantEnum.None) As Task(Of ServerModelListReplyContext(Of ApplicationLineModel))
        Dim SRC = Await New ApplicationLineProxy(UseMaster, False).GetApplicationLineModelListByActivityRateAsync(ActivityRate, IncludeApplicationLineDependantsMask)
        Await LoadListAsync(SRC, True)

        ' The empty Then branch means lookups load only for a collection that is not a dependency
        ' view model.
        If IsDependancyViewModel Then
        Else
            LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return SRC

    End Function

    Public Async Function GetItemsByApplicationIDAsync(ApplicationID As Guid, Optional IncludeApplicationLineDependantsMask As Integer = ApplicationLineDependantEnum.None) As Task(Of ServerModelListReplyContext(Of ApplicationLineModel))
        Dim SRC = Await New ApplicationLineProxy(UseMaster, False).GetApplicationLineModelListByApplicationIDAsync(ApplicationID, IncludeApplicationLineDependantsMask)
        Await LoadListAsync(SRC, True)

        If IsDependancyViewModel Then
        Else
            LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return SRC

    End Function

#End Region  'Public Methods

End Class
