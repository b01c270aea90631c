Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports System.Collections.Generic


Partial Public Class PupilProxy
    Inherits TortenixBaseProxy


    ''' <summary>
    ''' Get a list of PupilModel objects by EthnicGroup.
    ''' </summary>
    ''' <param name="EthnicGroup">The parent identifier for which to filter.</param>
    ''' <returns>A single page of PupilModel objects.</returns>    
    Public Async Function GetPupilModelListByEthnicGroupAsync(ByVal EthnicGroup As Guid) As Task(Of ServerModelListReplyContext(Of PupilModel))
        ' The Guid is written in its default 36-character hyphenated form. ConfigureAwait(False)
        ' lets the call resume off the caller's context, so a caller that blocks on the result
        ' from a UI thread does not deadlock. Each call returns one page only.
        Return Await Me.GetModelListAsync(Of PupilModel)("Pupil/GetPupilModelListByEthnicGroup", String.Format("EthnicGroup={0}", EthnicGroup)).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Get a list of PupilModel objects by Gender.
    ''' </summary>
    ''' <param name="Gender">The parent identifier for which to filter.</param>
    ''' <returns>A single page of PupilModel objects.</returns>    
    Public Async Function GetPupilModelListByGenderAsync(ByVal Gender As Guid) As Task(Of ServerModelListReplyContext(Of PupilModel))
        Return Await Me.GetModelListAsync(Of PupilModel)("Pupil/GetPupilModelListByGender", String.Format("Gender={0}", Gender)).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Get a list of PupilModel objects by Contact1RelationshipType.
    ''' </summary>
    ''' <param name="Contact1RelationshipType">The parent identifier for which to filter.</param>
    ''' <returns>A single page of PupilModel objects.</returns>    
    Public Async Function GetPupilModelListByContact1RelationshipTypeAsync(ByVal Contact1RelationshipType As Guid) As Task(Of ServerModelListReplyContext(Of PupilModel))
        Return Await Me.GetModelListAsync(Of PupilModel)("Pupil/GetPupilModelListByContact1RelationshipType", String.Format("Contact1RelationshipType={0}", Contact1RelationshipType)).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Get a list of PupilModel objects by Contact2RelationshipType.
    ''' </summary>
    ''' <param name="Contact2RelationshipType">The parent identifier for which to filter.</param>
    ''' <returns>A single page of PupilModel objects.</returns>    
    Public Async Function GetPupilModelListByContact2RelationshipTypeAsync(ByVal Contact2RelationshipType As Guid) As Task(Of ServerModelListReplyContext(Of PupilModel))
        Return Await Me.GetModelListAsync(Of PupilModel)("Pupil/GetPupilModelListByContact2RelationshipType", String.Format("Contact2RelationshipType={0}", Contact2RelationshipType)).ConfigureAwait(False)
    End Function


    ''' <summary>
    ''' Get a list of PupilModel objects by PupilNo.
    ''' </summary>
    ''' <param name="PupilNo">The parent identifier for which to filter.</param>
    ''' <returns>A single page of PupilModel objects.</returns>    
    Public Async Function GetPupilModelListByPupilNoAsync(ByVal PupilNo As Integer) As Task(Of ServerModelListReplyContext(Of PupilModel))
        ' Unlike the other filters, this one takes a plain integer rather than a Guid.
        Return Await Me.GetModelListAsync(Of PupilModel)("Pupil/GetPupilModelListByPupilNo", String.Format("PupilNo={0}", PupilNo)).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Get a list of PupilModel objects by ContactName and ContactID.
    ''' </summary>
    ''' <param name="ContactName">The parent identifier for which to filter.</param>
    ''' <param name="ContactID">The parent identifier for which to filter.</param>
    ''' <returns>A single page of PupilModel objects.</returns>    
    Public Async Function GetPupilModelListByContactNameContactIDAsync(ByVal ContactName As String, ByVal ContactID As Guid) As Task(Of ServerModelListReplyContext(Of PupilModel))
        ' Both values go into one query, so the server filters on the pair and not on either one
        ' alone.
        Return Await Me.GetModelListAsync(Of PupilModel)("Pupil/GetPupilModelListByContactNameContactID", String.Format("ContactName={0}&ContactID={1}", Uri.EscapeDataString(If(ContactName, "")), ContactID)).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Find existing sibling across any of the current client's groups.
    ''' </summary>
    ''' <param name="PupilID"></param>
    ''' <param name="Debtor"></param>
    ''' <param name="StartDate"></param>    
    Public Async Function FindSiblingsAcrossGroupsAsync(ByVal PupilID As Guid, ByVal Debtor As Guid, ByVal StartDate As Date) As Task(Of ServerModelListReplyContext(Of Pupil_FindSiblingsAcrossGroupsModel))
        ' StartDate is converted to UTC first and then written with quoted separators, so the
        ' result uses '-', ':' and '.' whatever the current culture is. A local 09:30:00 at
        ' UTC+01:00 is sent as 08:30:00.000Z. A Date whose Kind is Unspecified is treated as local
        ' time.
        Return Await Me.GetModelListAsync(Of Pupil_FindSiblingsAcrossGroupsModel)("Pupil/FindSiblingsAcrossGroups", String.Format("PupilID={0}&Debtor={1}&StartDate={2}", PupilID, Debtor, StartDate.ToUniversalTime.ToString("yyyy'-'MM'-'dd'T'HH':'mm':'ss'.'fff'Z'"))).ConfigureAwait(False)
    End Function
End Class
