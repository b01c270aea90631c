Imports System.Net.Http
Imports System.Text.Json
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class RequestConnectionProxy
    Inherits TortenixBaseProxy


    ''' <summary>
    ''' The table prefix is chosen from UseMasterDatabase on every call, so changing that flag
    ''' between calls changes which table the filter clause names.
    ''' </summary>
    Public Async Function RequestConnectionLookupByHireRemissionAsync(ByVal HireRemission As Guid) As Task(Of ServerLKModelListReplyContext(Of LKRequestConnectionModel))
        Dim TableName As String = If(UseMasterDatabase, "tblRequestConnectionMaster", "tblRequestConnection")
        ' A Guid is written in its default format: lowercase hex digits in hyphenated groups, such
        ' as tblRequestConnection.HireRemission = '3f2504e0-4f89-11d3-9a0c-0305e82c3301'.
        Return Await RequestConnectionLookupAsync($"{TableName}.HireRemission = '{HireRemission}'")
    End Function
    ''' <summary>
    ''' The four lookups below follow the same pattern as the hire remission lookup, each filtering
    ''' on a different column.
    ''' </summary>
    Public Async Function RequestConnectionLookupByResourceGroupAsync(ByVal ResourceGroup As Guid) As Task(Of ServerLKModelListReplyContext(Of LKRequestConnectionModel))
        Dim TableName As String = If(UseMasterDatabase, "tblRequestConnectionMaster", "tblRequestConnection")
        Return Await RequestConnectionLookupAsync($"{TableName}.ResourceGroup = '{ResourceGroup}'")
    End Function
    Public Async Function RequestConnectionLookupByResourceTypeAsync(ByVal ResourceType As Guid) As Task(Of ServerLKModelListReplyContext(Of LKRequestConnectionModel))
        Dim TableName As String = If(UseMasterDatabase, "tblRequestConnectionMaster", "tblRequestConnection")
        Return Await RequestConnectionLookupAsync($"{TableName}.ResourceType = '{ResourceType}'")
    End Function
    Public Async Function RequestConnectionLookupBySchoolIDAsync(ByVal SchoolID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKRequestConnectionModel))
        Dim TableName As String = If(UseMasterDatabase, "tblRequestConnectionMaster", "tblRequestConnection")
        Return Await RequestConnectionLookupAsync($"{TableName}.SchoolID = '{SchoolID}'")
    End Function
    Public Async Function RequestConnectionLookupByTeacherIDAsync(ByVal TeacherID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKRequestConnectionModel))
        Dim TableName As String = If(UseMasterDatabase, "tblRequestConnectionMaster", "tblRequestConnection")
        Return Await RequestConnectionLookupAsync($"{TableName}.TeacherID = '{TeacherID}'")
    End Function

    ''' <summary> Kicks off the connection request processing on the server. </summary>
    Public Async Function ProcessConnectionRequestsAsync(ByVal InTestMode As Boolean) As Task(Of ServerReplyContext)
        '>>> Define
        Dim QueryString As String = $"InTestMode={InTestMode}"

        'Define the replyObject from the Post
        Dim ServerReply = Await PostAsync("RequestConnection/ProcessConnectionRequestNotifications",
                                                     QueryString).ConfigureAwait(False)

        ' The flag is sent as "InTestMode=True" or "InTestMode=False", because a Boolean converts
        ' to text that way.
        Return ServerReply
    End Function

    ''' <summary> Attempts to get a list of Request Connection models based on the passed filters. </summary>
    ''' <param name="IncludeArchive">       Optional Boolean. If the returned list includes archived records. 
    '''                                     Defaults to <see langword="False"/>. </param>
    ''' <param name="Offset">               Optional Int32. How many records the list should be offset by. 
    '''                                     Defaults to <see langword="0"/> (no offset). </param>
    ''' <param name="Take">                 Optional Int32. How many records the list should be taken. 
    '''                                     Defaults to  <see langword="10000"/>. </param>
    ''' <returns> A <see cref="ServerModelListReplyContext"/> containing the results. </returns>
    Public Async Function GetRequestConnectionModelListAsync(Optional IncludeArchive As Boolean = False,
                                                             Optional Offset As Int32 = 0,
                                                             Optional Take As Int32 = 10000) As Task(Of ServerModelListReplyContext(Of RequestConnectionModel))
        '>>> Setup QueryString
        Dim QueryString As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"

        'Define the replyObject from the Post
        Dim ServerReply = Await GetModelListAsync(Of RequestConnectionModel)("RequestConnection/GetRequestConnectionModelList",
                                                                             QueryString).ConfigureAwait(False)

        ' With all defaults the query string is "IncludeArchive=False&Offset=0&Take=10000". A
        ' caller who needs more than Take records must call again with Offset raised by Take, for
        ' example Offset=10000.
        Return ServerReply
    End Function
End Class
