' Holds a school category's key and description and exposes them through the record-card
' properties it overrides, naming tblSchoolCategory as its table.
Imports System.Runtime.Serialization
Imports Tortenix.Core

''' <summary>
''' Describes SchoolCategory record information
''' </summary>
Public Class SchoolCategoryModel
    Inherits RecordCardBaseModel

#Region " Interface (DataMember) Properties "

    ''' <c>DataMember</c> <see cref="SchoolCategory"/>
    <DataMember()>
    Public Property SchoolCategory As Guid = Guid.NewGuid

    ''' <c>DataMember</c> <see cref="SchoolCategoryDsc"/>
    <DataMember()>
    Public Property SchoolCategoryDsc As String = ""

#End Region

#Region " Constructors "

    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            Return SchoolCategoryDsc
        End Get
    End Property

    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            Return "tblSchoolCategory"
        End Get
    End Property

    ''' <summary>
    ''' A new instance gets a fresh Guid here unless the key is set.
    ''' </summary>
    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return SchoolCategory
        End Get
    End Property

    Sub New()
        ' Archive is inherited, and each new category starts unarchived.
        Archive = False
    End Sub

#End Region

End Class
