Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports System.Net.Http

Partial Public Class SchoolProxy
  Inherits TortenixBaseProxy
#Region "DEPENDING ON AREA"
  ''' <summary>
  ''' Gets a list of schools for given Area and dependant items
  ''' </summary>
  ''' <param name="Area">Area by which to filter</param>
  ''' <param name="SchoolDependantsMask">Mask of SchoolDependantsFlags showing dependant items to fetch</param>
  ''' <returns>A <see cref="ServerModelListReplyContext(Of SchoolModel)"/> containing a list of schoolModels for this Area</returns>
  Public Async Function GetSchoolModelListByAreaAsync(Area As Guid, SchoolDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of SchoolModel))
    ' The Guid is written in its default hyphenated form, and the mask as a decimal integer. For
    ' example, flags 1 and 4 combined with Or are sent as "SchoolDependantsMask=5".
    Dim query = $"Area={Area}&SchoolDependantsMask={SchoolDependantsMask}"
    ' ConfigureAwait(False) means the continuation does not need to resume on the caller's
    ' synchronization context.
    Return Await GetModelListAsync(Of SchoolModel)("School/GetSchoolModelListByArea", query).ConfigureAwait(False)
  End Function
#End Region

#Region "DEPENDING ON SCHOOLID"
  ''' <summary>
  ''' Gets a list of schools for given their schoolIDs and dependant items
  ''' </summary>
  ''' <param name="SchoolID">SchoolID of school to fetch</param>
  ''' <param name="SchoolDependantsMask">Mask of SchoolDependantsFlags showing dependant items to fetch</param>
  ''' <returns>A <see cref="ServerModelListReplyContext(Of SchoolModel)"/> containing a model of the specified school</returns>
  Public Async Function GetSchoolModelListBySchoolIDAsync(SchoolID As Guid, SchoolDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of SchoolModel))
    ' Filtering by a single SchoolID still returns a list reply, so callers read the school from
    ' that list. An unknown ID can give an empty list rather than Nothing.
    Dim query = $"SchoolID={SchoolID}&SchoolDependantsMask={SchoolDependantsMask}"
    Return Await GetModelListAsync(Of SchoolModel)("School/GetSchoolModelListBySchoolID", query).ConfigureAwait(False)
  End Function
#End Region

#Region "DEPENDING ON FUNDING"
  ''' <summary>
  ''' Gets a list of schools for given Funding and dependant items
  ''' </summary>
  ''' <param name="Funding">Funding stream by which to filter</param>
  ''' <param name="SchoolDependantsMask">Mask of SchoolDependantsFlags showing dependant items to fetch</param>
  ''' <returns>A <see cref="ServerModelListReplyContext(Of SchoolModel)"/> containing a list of schoolModels for this Funding</returns>
  Public Async Function GetSchoolModelListByFundingAsync(Funding As Guid, SchoolDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of SchoolModel))
    ' Funding, LocalAuthority, Prospectus and SchoolCategory build the query the same way as
    ' Area, with only the key name and route changed.
    Dim query = $"Funding={Funding}&SchoolDependantsMask={SchoolDependantsMask}"
    ' The route name and the query key together select the server filter, so renaming one
    ' without the other changes which filter the server applies.
    Return Await GetModelListAsync(Of SchoolModel)("School/GetSchoolModelListByFunding", query).ConfigureAwait(False)
  End Function
#End Region

#Region "DEPENDING ON LOCALAUTHORITY"
  ''' <summary>
  ''' Gets a list of schools for given LocalAuthority and dependant items
  ''' </summary>
  ''' <param name="LocalAuthority">LocalAuthority by which to filter</param>
  ''' <param name="SchoolDependantsMask">Mask of SchoolDependantsFlags showing dependant items to fetch</param>
  ''' <returns>A <see cref="ServerModelListReplyContext(Of SchoolModel)"/> containing a list of schoolModels for this LocalAuthority</returns>
  Public Async Function GetSchoolModelListByLocalAuthorityAsync(LocalAuthority As Guid, SchoolDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of SchoolModel))
    Dim query = $"LocalAuthority={LocalAuthority}&SchoolDependantsMask={SchoolDependantsMask}"
    Return Await GetModelListAsync(Of SchoolModel)("School/GetSchoolModelListByLocalAuthority", query).ConfigureAwait(False)
  End Function
#End Region

#Region "Search for Town and Name against stored school names"
  ''' <summary>
  ''' Looks for a school with specified Town and/or Name. Naturally both town and Name cannot be null.
  ''' </summary>
  ''' <param name="LikeTown">String containing (part of) the town of interest (this is the Primary address town). Can be null</param>
  ''' <param name="LikeName">String containing (part of) the placename of interest. Can be null.</param>
  ''' <returns>A <see cref="ServerModelListReplyContext(Of School_FindSchoolsModel)"/> containing the schools found by the server</returns>
  Public Async Function FindSchoolsAsync(LikeTown As String, LikeName As String) As Task(Of ServerModelListReplyContext(Of School_FindSchoolsModel))
    ' A Nothing argument is sent as an empty string, so a missing town is still sent as
    ' "LikeTown=&LikeName=abbey". The values are URL-encoded.
    Dim query = $"LikeTown={Uri.EscapeDataString(If(LikeTown, String.Empty))}&LikeName={Uri.EscapeDataString(If(LikeName, String.Empty))}"
    ' The reply uses School_FindSchoolsModel rather than SchoolModel, and there is no dependants
    ' mask, so search results carry no dependant items.
    Return Await GetModelListAsync(Of School_FindSchoolsModel)("School/FindSchools", query).ConfigureAwait(False)
  End Function
#End Region

#Region "DEPENDING ON PROSPECTUS"
  ''' <summary>
  ''' Gets a list of schools for given Prospectus and dependant items
  ''' </summary>
  ''' <param name="Prospectus">Prospectus by which to filter</param>
  ''' <param name="SchoolDependantsMask">Mask of SchoolDependantsFlags showing dependant items to fetch</param>
  ''' <returns>A <see cref="ServerModelListReplyContext(Of SchoolModel)"/> containing a list of schoolModels for this Prospectus</returns>
  Public Async Function GetSchoolModelListByProspectusAsync(Prospectus As Guid, SchoolDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of SchoolModel))
    Dim query = $"Prospectus={Prospectus}&SchoolDependantsMask={SchoolDependantsMask}"
    Return Await GetModelListAsync(Of SchoolModel)("School/GetSchoolModelListByProspectus", query).ConfigureAwait(False)
  End Function
#End Region

#Region "DEPENDING ON SCHOOLCATEGORY"
  ''' <summary>
  ''' Gets a list of schools for given SchoolCategory and dependant items
  ''' </summary>
  ''' <param name="SchoolCategory">SchoolCategory by which to filter</param>
  ''' <param name="SchoolDependantsMask">Mask of SchoolDependantsFlags showing dependant items to fetch</param>
  ''' <returns>A <see cref="ServerModelListReplyContext(Of SchoolModel)"/> containing a list of schoolModels for this SchoolCategory</returns>
  Public Async Function GetSchoolModelListBySchoolCategoryAsync(SchoolCategory As Guid, SchoolDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of SchoolModel))
    Dim query = $"SchoolCategory={SchoolCategory}&SchoolDependantsMask={SchoolDependantsMask}"
    Return Await GetModelListAsync(Of SchoolModel)("School/GetSchoolModelListBySchoolCategory", query).ConfigureAwait(False)
  End Function
#End Region

End Class
