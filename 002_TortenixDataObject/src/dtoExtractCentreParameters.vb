Imports System.Runtime.Serialization

''' <summary>
''' Class that represents criteria values to run a centre extract
''' </summary>
<DataContract>
Public Class dtoExtractCentreParameters


    ''' <summary>
    ''' unique id to lookup a specific Centre
    ''' </summary>
    <DataMember>
    Public Property SpecificCentre As Guid?

    ''' <summary>
    ''' unique id to filter on Area
    ''' </summary>
    <DataMember>
    Public Property Area As Guid?

    ''' <summary>
    ''' unique id to filter on Centre Department
    ''' </summary>
    <DataMember>
    Public Property Department As Guid?

    ''' <summary>
    ''' unique id to filter on Charge/Cost Category
    ''' </summary>
    <DataMember>
    Public Property ChargeCategory As Guid?


    ''' <summary>
    ''' Bool to filter Centres with Lessons or not
    ''' </summary>
    <DataMember>
    Public Property IncludeLessons As Boolean?


    ''' <summary>
    ''' Filter for Lesson date
    ''' </summary>
    <DataMember>
    Public Property FromDate As DateTime?

    ''' <summary>
    ''' Filter for Lesson date
    ''' </summary>
    <DataMember>
    Public Property ToDate As DateTime?


    ''' <summary>
    ''' Free text to filter on Lesson Detial
    ''' </summary>
    <DataMember>
    Public Property LessonDetail As String


    ''' <summary>
    ''' Filter for provision type id an unique id to for ProvisionType lookup table
    ''' </summary>
    <DataMember>
    Public Property ProvisionType As Guid?


    ''' <summary>
    ''' Gets/Sets the Activity List. Collection of unique Activity ids taken from the Lesson Activity lookup table.
    ''' </summary>
    ''' <value>List(Of Guid)</value>
    ''' <returns>List(Of Guid)</returns>
    <DataMember>
    Public Property ActivityList As List(Of Guid) = New List(Of Guid)


    ''' <summary>
    ''' include notes
    ''' </summary>
    <DataMember>
    Public Property IncludeNotes As Boolean = False

    ''' <summary>
    ''' include user defined fields
    ''' </summary>
    <DataMember>
    Public Property IncludeUserFields As Boolean = False


End Class
