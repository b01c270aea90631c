Option Explicit On
Option Strict On
Option Infer Off

Imports Tortenix.Core
Imports System
Imports System.Runtime.Serialization
Imports Newtonsoft.Json

''' <summary>
''' Base Sync DataPointEvent model
''' </summary>
Public Class syncDataPointEventModel
    Inherits BaseModel

    ''' <summary>
    ''' DataPointEvent
    ''' </summary>
    <DataMember>
    Public Property DataPointEvent As Guid

    ''' <summary>
    ''' DataPoint
    ''' </summary>
    <DataMember>
    Public Property DataPoint As Guid

    ''' <summary>
    ''' DateTime
    ''' </summary>
    <DataMember>
    Public Property [DateTime] As DateTime

    ''' <summary>
    ''' ContactID
    ''' </summary>
    <DataMember>
    Public Property ContactID As Guid

    ''' <summary>
    ''' DataValue
    ''' </summary>
    <DataMember>
    Public Property DataValue As Integer

    ''' <summary>
    ''' DataXML
    ''' </summary>
    <DataMember>
    Public Property DataXML As String

End Class
