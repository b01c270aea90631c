Option Explicit On
Option Strict On
Option Infer Off

Imports Tortenix.Core
Imports System
Imports System.Runtime.Serialization
Imports Newtonsoft.Json

''' <summary>
''' Base Sync DataPoint model
''' </summary>
Public Class syncDataPointModel
    Inherits BaseModel

    ''' <summary>
    ''' DataPoint
    ''' </summary>
    <DataMember>
    Public Property DataPoint As Guid

    ''' <summary>
    ''' DataPointDsc
    ''' </summary>
    <DataMember>
    Public Property DataPointDsc As String

    ''' <summary>
    ''' Campaign
    ''' </summary>
    <DataMember>
    Public Property Campaign As Guid

    ''' <summary>
    ''' Award
    ''' </summary>
    <DataMember>
    Public Property Award As Integer

    ''' <summary>
    ''' RecordRepeats
    ''' </summary>
    <DataMember>
    Public Property RecordRepeats As Boolean

    ''' <summary>
    ''' Archive
    ''' </summary>
    <DataMember>
    Public Property Archive As Boolean

End Class
