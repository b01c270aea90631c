' Carries one bursary's key and description; ID returns the Bursary key so the row meets
' ILKRowBaseModel together with the Archive flag.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKBursaryModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    <DataMember()>
    Public Property Bursary As Guid
    <DataMember()>
    Public Property BursaryDsc As String
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return Bursary
        End Get
    End Property
End Class
