' Carries a bursary's Guid, description and archive flag, each marked DataMember, like
' LKBursaryModel without its ID.
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class syncBursaryModel
    Inherits BaseModel

#Region " Model Structure "

    <DataMember()>
    Public Property Bursary As Guid

    <DataMember()>
    Public Property BursaryDsc As String

    <DataMember()>
    Public Property Archive As Boolean

#End Region

End Class
