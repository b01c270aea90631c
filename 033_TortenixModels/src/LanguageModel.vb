' Defines a language record card with a Guid key, a code and a description. The constructor gives
' each instance a fresh key and empty text.
Imports Newtonsoft.Json
Imports System.ComponentModel.DataAnnotations
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class LanguageModel
    Inherits RecordCardBaseModel

#Region "Properties"
    ' Table Properties
    Public Overrides ReadOnly Property RecordTypeDsc() As String
        Get
            ' Returns the code rather than LanguageDsc, so the record is described by its code.
            ' With the constructor default, that is an empty string.
            Return LanguageCode
        End Get
    End Property

    Public Overrides ReadOnly Property RecordTypeTable() As String
        Get
            Return "tblLanguage"
        End Get
    End Property

    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return Language
        End Get
    End Property

    ' Column Properties
    <DataMember()> Public Property Language() As Guid

    <DataMember()> Public Property LanguageCode() As String

    <DataMember()> Public Property LanguageDsc() As String

#End Region

#Region "Methods"
    Public Sub New()
        MyBase.New()

        Language = Guid.NewGuid()
        LanguageCode = ""
        LanguageDsc = ""
        Archive = False

    End Sub
#End Region

End Class
