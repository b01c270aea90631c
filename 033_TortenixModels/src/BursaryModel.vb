' Describes a bursary record card that reports its own Guid and table name to the base class, and
' uses its own description text as the type description.
Imports Tortenix.Core
Imports System.Runtime.Serialization

Public Class BursaryModel : Inherits RecordCardBaseModel

#Region "Properties"
    <DataMember()> Public Property Bursary As Guid
    <DataMember()> Public Property BursaryDsc As String

#Region "Overrides"
    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            ' The type description is the stored bursary text, so it stays empty until BursaryDsc
            ' is set.
            Return BursaryDsc
        End Get
    End Property
    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            Return "tblBursary"
        End Get
    End Property
    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return Bursary
        End Get
    End Property
#End Region

#End Region

#Region "Constructor"
    Sub New()
        ' Each new bursary gets a fresh Guid, which RecordUniqueID then returns.
        Bursary = Guid.NewGuid
        BursaryDsc = ""
        Archive = False
    End Sub
#End Region

End Class
