' Defines an issue severity record card keyed by a Guid, with a short description, a full
' description and a one-byte importance value. The constructor gives each new instance a fresh key
' and empty text. The overridden base properties expose the key, the short description and the
' table name.
Imports Newtonsoft.Json
Imports System.ComponentModel.DataAnnotations
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class IssueSeverityModel
    Inherits RecordCardBaseModel

#Region "Properties"
    ' Table Properties
    Public Overrides ReadOnly Property RecordTypeDsc() As String
        Get
            Return IssueSeverityDsc
        End Get
    End Property

    Public Overrides ReadOnly Property RecordTypeTable() As String
        Get
            Return "tblIssueSeverity"
        End Get
    End Property

    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return IssueSeverity
        End Get
    End Property

    ' Column Properties
    <DataMember()> Public Property IssueSeverity() As Guid

    <DataMember()> Public Property IssueSeverityDsc() As String

    <DataMember()> Public Property IssueSeverityFullDsc() As String

    ''' <summary>
    ''' A Byte holds 0 to 255, and the constructor starts it at 0.
    ''' </summary>
    <DataMember()> Public Property IssueSeverityImportance() As Byte
#End Region

#Region "Methods"
    Public Sub New()
        MyBase.New()

        IssueSeverity = Guid.NewGuid()
        IssueSeverityDsc = ""
        IssueSeverityFullDsc = ""
        IssueSeverityImportance = 0
        Archive = False

    End Sub
#End Region

End Class
