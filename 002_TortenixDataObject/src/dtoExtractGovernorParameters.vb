Imports System.Runtime.Serialization

''' <summary>
''' Class that represents criteria values to run a Governor extract
''' </summary>
<DataContract>
Public Class dtoExtractGovernorParameters


    ''' <summary>
    ''' Filter from date
    ''' </summary>
    ''' <returns>DateTime?</returns>
    <DataMember>
    Public Property FromDate As DateTime?


    ''' <summary>
    ''' Filter to date
    ''' </summary>
    ''' <returns>DateTime?</returns>
    <DataMember>
    Public Property ToDate As DateTime?


    ''' <summary>
    ''' Filter for select school
    ''' </summary>
    <DataMember>
    Public Property SchoolID As Guid?


    ''' <summary>
    ''' Document type filter.
    ''' </summary>
    <DataMember>
    Public Property DocumentOpt As String = ""


    ''' <summary>
    ''' Record Type filter.
    ''' </summary>
    <DataMember>
    Public Property RecordType As String = ""


    ''' <summary>
    ''' Starter leaver filter.
    ''' </summary>
    <DataMember>
    Public Property StarterLeaver As String = ""


    ''' <summary>
    ''' include notes
    ''' </summary>
    <DataMember>
    Public Property IncludeNotes As Boolean = False


    ''' <summary>
    ''' include user fields
    ''' </summary>
    <DataMember>
    Public Property IncludeUserFields As Boolean = False


End Class
