Imports Zendevio.Models
Imports System.ServiceModel
Imports Zendevio.DataProxy
Imports Zendevio.Models.Messages
Imports Tortenix.Core
Imports Tortenix.Core.Shared
Imports Tortenix.Core.ViewModels
''' <summary>
''' One row of the followers and following list. Its parent collection creates it and attaches it.
''' </summary>
Partial Public Class ZendevioFollow_SelectFollowersAndFollowingByZendevioIDViewModel
Inherits Tortenix.Core.ViewModels.ListItemBaseViewModel

#Region "Common Initialisations"

    Public ReadOnly Property ParentCollection As ZendevioFollow_SelectFollowersAndFollowingByZendevioIDViewModelCollection
        Get
            Return ParentListCollection
        End Get
    End Property

#Region "Constructors"

    ' Must have a parameterless New for Silverlight
    <Obsolete("ALWAYS Specify a ParentCollection", False)>
    Public Sub New()
        ' Do nothing - Needed for Silverlight
    End Sub

    ''' <summary>
    ''' Attach True adds this item to the parent's VmList. In design mode neither the parent nor the
    ''' attachment is set, so ParentCollection stays Nothing.
    ''' </summary>
    Public Sub New(ByVal ParentCollection As ZendevioFollow_SelectFollowersAndFollowingByZendevioIDViewModelCollection, _
                            ByVal Attach As Boolean)
        If Not Bootstrapper.IsDesignMode Then
            ' If Design mode then viewmodel created directly (not by collection VM)
            ' so parent is unknown and so not added directly
            ' But i a root in a C-H-S relation, will have 
            ' the parent collection hard set in the constructor
            ParentListCollection = ParentCollection   ' This is a property and sets the public property

            ' Detach from collection therefore is a detached insert (i.e. This is a new (client) record 
            Attached = Attach
            ' With Attach False the item is kept out of VmList and Attached stays False.
            If Attach Then
                ' Me.ParentCollection reads ParentListCollection, so it must be assigned above
                ' before this Add.
                Me.ParentCollection.VmList.Add(Me)
            End If
        End If

        ItemTypeDsc = "ZendevioFollow_SelectFollowersAndFollowingByZendevioIDs"

        InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Design-time sample with an empty model. The constructor skips attaching in design mode, so
    ''' the throwaway collection never holds it.
    ''' </summary>
    Public Shared ReadOnly Property ZendevioFollow_SelectFollowersAndFollowingByZendevioIDViewModel_DesignMode As ZendevioFollow_SelectFollowersAndFollowingByZendevioIDViewModel
        Get
        ' Create ViewModel and its base Model
            Dim TestVM As New ZendevioFollow_SelectFollowersAndFollowingByZendevioIDViewModel(
                New ZendevioFollow_SelectFollowersAndFollowingByZendevioIDViewModelCollection, True)
            Dim ItemModel As New ZendevioFollow_SelectFollowersAndFollowingByZendevioIDModel
            TestVM.ItemModelBase = ItemModel

            Return TestVM
        End Get
    End Property

#End Region

#End Region


End Class
