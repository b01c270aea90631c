' Supplies Entity Framework with pregenerated mapping views by setting the base
' EntityViewContainer's identifying properties at construction.
Option Strict Off
Option Explicit On

Namespace Edm_EntityMappingGeneratedViews

    Partial Public NotInheritable Class ViewsForBaseEntitySets8B179B6267CBC8A16A13A096F04B40971CA18057B8D71A9D5D41473FD886E932
        Inherits System.Data.Mapping.EntityViewContainer

        Public Sub New()

            Me.EdmEntityContainerName = "Entities"
            Me.StoreEntityContainerName = "ModelsStoreContainer"
            ' Both hashes are checked against the loaded mapping, so any change to the model means
            ' regenerating these values.
            Me.HashOverMappingClosure = "2076469ab9afedb415b13984f0be2f80f748ea7742927751103fd2f389c010a6"
            Me.HashOverAllExtentViews = "8b82802bf272f80a6033abd6966cfea81d155be7bb909421c5d68edb8d5f849a"
            Me.ViewCount = 598
        End Sub

    End Class

End Namespace
