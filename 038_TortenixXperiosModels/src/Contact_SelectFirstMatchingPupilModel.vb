' List model whose only parameter is an optional pupil identifier, marked as a data member for
' serialization.
#Region " Imports "

Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

#End Region

''' <summary>
''' Contact_SelectFirstMatchingPupil Model
''' </summary>
Public Class Contact_SelectFirstMatchingPupilModel
    Inherits ListBaseModel

    Public Sub New()
        MyBase.new()
        ' The identifier has no value until a caller sets one.
        ExistingPupil = Nothing
    End Sub

#Region " Parameters "

    <DataMember()> _
    Public Property ExistingPupil() As Guid?

#End Region

End Class
