' Represents a VAT code record with a description and a rate, and reports its description, the
' tblVATCode table and its own key through the overridden record properties.
Imports Tortenix.Core
Imports System.Runtime.Serialization

''' <summary>
''' VATCodeModel Class
''' </summary>
''' <remarks>
''' Tasks: 2042
''' </remarks>
Public Class VATCodeModel
    Inherits RecordCardBaseModel

#Region "DataMembers"

    <DataMember>
    Public Property VATCode As Guid

    <DataMember>
    Public Property VATCodeDsc As String

    <DataMember>
    Public Property VATRate As Single

#End Region

#Region "Properties"

    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            Return VATCodeDsc
        End Get
    End Property

    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            Return "tblVATCode"
        End Get
    End Property

    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return VATCode
        End Get
    End Property

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Initializes any defaults
    ''' </summary>
    Public Sub New()

        ' A new code gets a fresh key, an empty description and a zero rate, and is marked as not
        ' archived.
        VATCode = Guid.NewGuid
        VATCodeDsc = ""
        VATRate = 0

        Archive = False

    End Sub

#End Region

End Class
