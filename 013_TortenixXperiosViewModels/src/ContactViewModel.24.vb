Imports System.Runtime.CompilerServices

Imports Microsoft.SqlServer

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels.ContactAssociationViewModel

Partial Public Class ContactViewModel
    Implements IActivityServiceViewModel
#Region "Enumerators"
    ' The tab indexes are the models that are linked / related to contact
    ' ie. user, debtor, school, centre, teacher, booker, pupil, repairer, zendevio, customer
    Public Enum TabIndexEnum
        ''' <summary>
        ''' Members take implicit values from 0 in declaration order, so inserting or reordering one
        ''' shifts the index of every later tab.
        ''' </summary>
        Contact
        User 'user linked to the current contact
        Debtor
        School
        Centre
        Teacher
        Booker
        Pupil
        Repairer
        Zendevio
        Customer
    End Enum

    Private Enum SubTabIndexEnum
        ''' <summary>
        ''' Values 0 to 3 follow declaration order; reordering changes which sub-tab each index
        ''' selects.
        ''' </summary>
        Detail
        Journal
        Links
        Associations
    End Enum

    Public Enum ContactDisplayModeEnum
        ViewMode
        EditMode
        AssociateContactMode
    End Enum
#End Region

    ''' <summary>
    ''' Completes only after the pupil lookups have loaded.
    ''' </summary>
    Private Async Function LoadContactRelatedModels() As Task
        Await LoadContactRelatedPupilLookupsAsync()

    End Function

    Private Async Function LoadContactAssociationsAsync() As Task
        Await ContactAssociationViewModelCollection.EnsureAllLoadedAsync()
    End Function

End Class
