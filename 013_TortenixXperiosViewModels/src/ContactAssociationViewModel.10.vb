' Handles each property change on a contact association: after the base handling, it turns empty
' job role and persona IDs into Nothing, raises notifications for the display properties that
' depend on the changed value, starts a primary-contact update for parent-type collections, and
' marks the root view model modified unless the parent collection is loading associations.
Imports System.Runtime.CompilerServices
Imports Tortenix.Xperios.Models
Partial Public Class ContactAssociationViewModel
    Inherits ListModifyItemBaseViewModel

    Public Overrides Sub PropertyModified(Of P)(PropertyName As String, OldValue As P, Optional SetModified As Boolean = True)
        MyBase.PropertyModified(PropertyName, OldValue, SetModified)
        Select Case PropertyName
            Case NameOf(JobRole)
                ' An empty Guid is treated as having no job role.
                If JobRole = Guid.Empty Then JobRole = Nothing
                RaisePropertyChanged("JobRoleTitle")
                RaisePropertyChanged("JobRoleTitle_Visible")
            Case NameOf(JobTitle)
                RaisePropertyChanged("JobRoleTitle")
                RaisePropertyChanged("JobRoleTitle_Visible")
            Case NameOf(Persona)
                If Persona = Guid.Empty Then Persona = Nothing
            Case NameOf(IsPrimaryContact)
                RaisePropertyChanged("ContactTypeColour")
                If IsPrimaryContact AndAlso ParentCollection.ContactAssociationType = ContactAssociationViewModelCollection.ContactAssociationTypeEnum.Parent Then
                    ' The task is started but not awaited, so this method returns before the
                    ' collection has finished changing its primary contact.
                    Task.Run(
                        Async Function() As Task
                            Await ParentCollection.SetPrimaryContactAsync(Me.ContactAssociation)
                        End Function
                    )
                End If
            Case NameOf(PortalAccess)
                RaisePropertyChanged("PortalAccessColour")
                RaisePropertyChanged("PortalAccessIcon_ToolTip")
                RaisePropertyChanged("SignSLAs_Visible")
                RaisePropertyChanged("PortalAccessIcon_Visible")
            Case NameOf(SignSLAs)
                RaisePropertyChanged("PortalAccessColour")
                RaisePropertyChanged("PortalAccessIcon_ToolTip")
            Case NameOf(Email)
                RaisePropertyChanged("Email_Visible")
        End Select
        ' While the parent collection is filling its associations, changes leave the root view
        ' model's Modified flag untouched.
        If Not ParentCollection.GettingParentContactAssociations Then
            RootViewModel.Modified = True
        End If
    End Sub

End Class
