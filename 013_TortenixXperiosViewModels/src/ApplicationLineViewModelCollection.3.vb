' Fetches application line lists from the server, filtered by one Guid key, and loads them into
' this collection. Each method builds a new ApplicationLineProxy from UseMaster and awaits the
' filtered list call. It then hands the reply context to LoadListAsync. Only when the collection
' is not a dependency view model does it then await LoadLookupsAsync and store the result in
' LookupsLoaded. The reply context is returned either way.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Partial Public Class ApplicationLineViewModelCollection

#Region "Methods"

    ''' <summary>
    ''' The key and the dependants mask, which defaults to 0, are passed to the proxy unchanged.
    ''' </summary>
    Public Async Function GetItemsByAdditionalInformationFormAsync(AdditionalInformationForm As Guid, Optional ByVal IncludeApplicationLineDependantsMask As Integer = 0) As Task(Of ServerModelListReplyContext(Of ApplicationLineModel))
        Dim _context As ServerModelListReplyContext(Of ApplicationLineModel)
        ' A fresh proxy is built on every call from the current UseMaster value, so a change to
        ' UseMaster applies to the next fetch.
        _context = Await New ApplicationLineProxy(Me.UseMaster, False).GetApplicationLineModelListByAdditionalInformationFormAsync(AdditionalInformationForm, IncludeApplicationLineDependantsMask)
        Await LoadListAsync(_context, True)
        ' Lookups load only after the list is loaded. For dependency view models they are skipped
        ' and LookupsLoaded keeps its old value.
        If Not Me.IsDependancyViewModel Then Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        Return _context
    End Function

    ''' <summary>
    ''' Same steps as GetItemsByAdditionalInformationFormAsync, filtered by hire information form.
    ''' </summary>
    Public Async Function GetItemsByHireInformationFormAsync(HireInformationForm As Guid, Optional ByVal IncludeApplicationLineDependantsMask As Integer = 0) As Task(Of ServerModelListReplyContext(Of ApplicationLineModel))
        Dim _context As ServerModelListReplyContext(Of ApplicationLineModel)
        _context = Await New ApplicationLineProxy(Me.UseMaster, False).GetApplicationLineModelListByHireInformationFormAsync(HireInformationForm, IncludeApplicationLineDependantsMask)
        Await LoadListAsync(_context, True)
        If Not Me.IsDependancyViewModel Then Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        Return _context
    End Function

    ''' <summary>
    ''' Same steps, filtered by medical information form.
    ''' </summary>
    Public Async Function GetItemsByMedicalInformationFormAsync(MedicalInformationForm As Guid, Optional ByVal IncludeApplicationLineDependantsMask As Integer = 0) As Task(Of ServerModelListReplyContext(Of ApplicationLineModel))
        Dim _context As ServerModelListReplyContext(Of ApplicationLineModel)
        _context = Await New ApplicationLineProxy(Me.UseMaster, False).GetApplicationLineModelListByMedicalInformationFormAsync(MedicalInformationForm, IncludeApplicationLineDependantsMask)
        Await LoadListAsync(_context, True)
        If Not Me.IsDependancyViewModel Then Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        Return _context
    End Function

    ''' <summary>
    ''' Same steps, filtered by pupil ID.
    ''' </summary>
    Public Async Function GetItemsByPupilIDAsync(PupilID As Guid, Optional ByVal IncludeApplicationLineDependantsMask As Integer = 0) As Task(Of ServerModelListReplyContext(Of ApplicationLineModel))
        Dim _context As ServerModelListReplyContext(Of ApplicationLineModel)
        _context = Await New ApplicationLineProxy(Me.UseMaster, False).GetApplicationLineModelListByPupilIDAsync(PupilID, IncludeApplicationLineDependantsMask)
        Await LoadListAsync(_context, True)
        If Not Me.IsDependancyViewModel Then Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        Return _context
    End Function

#End Region 'Methods

End Class
