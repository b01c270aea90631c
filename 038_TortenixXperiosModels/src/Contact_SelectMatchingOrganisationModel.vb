' List model with one serializable contact identifier parameter, shaped the same as the
' individual-matching model.
#Region " Imports "

Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

#End Region

''' <summary>
''' Contact_SelectMatchingOrganisation Model
''' </summary>
Public Class Contact_SelectMatchingOrganisationModel
    Inherits ListBaseModel

    Public Sub New()
        MyBase.new()
        ' Defaults to a newly generated random Guid for each instance.
        ContactID = Guid.NewGuid()
    End Sub

#Region " Parameters "

    <DataMember()> _
    Public Property ContactID() As Guid

#End Region

End Class
