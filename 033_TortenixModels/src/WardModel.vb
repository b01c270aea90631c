Option Explicit On
Option Strict On

Imports Tortenix.Core
Imports Newtonsoft.Json
Imports System.Runtime.Serialization

'=====================================================================================================================
''' <summary>
''' A model representing a Ward in the application.
''' </summary>
Public Class WardModel
    Inherits RecordCardBaseModel

#Region "Properties"

    ''' <summary>
    ''' Unique ID identifying the current record (always set by the Business Layer).
    ''' </summary>
    <DataMember()>
    Public Property Ward As Guid

    ''' <summary>
    ''' Line 1: Ward Dsc (field size is 50).
    ''' </summary>
    <DataMember()>
    Public Property WardDsc As String

    ''' <summary>
    ''' Line 2: LocalAuthority.
    ''' </summary>
    <DataMember()>
    Public Property LocalAuthority As Guid?

    ''' <summary>
    ''' Code to represent the record type (so it can be viewed in a list beside other record types).
    ''' </summary>
    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            ' For a new ward this is an empty string until WardDsc is set.
            Return WardDsc
        End Get
    End Property

    ''' <summary>
    ''' Table name (used as SourceTable when saving an Document against a Ward) e.g. tblWard.
    ''' </summary>
    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            Return "tblWard"
        End Get
    End Property

    ''' <summary>
    ''' Same as Ward.
    ''' </summary>
    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            ' This follows Ward, so reassigning Ward also changes the record's unique ID.
            Return Ward
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Basic constructor to initialise class.
    ''' </summary>
    Sub New()
        ' Each new instance gets its own ID; loading a stored ward must overwrite it.
        Ward = Guid.NewGuid
        WardDsc = ""
        ' Nothing means no local authority is linked; a ward can exist without one.
        LocalAuthority = Nothing
        Archive = False
    End Sub

End Class
