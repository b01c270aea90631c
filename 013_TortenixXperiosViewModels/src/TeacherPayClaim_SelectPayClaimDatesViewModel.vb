Imports Tortenix.Core
Imports Tortenix.Xperios.OpenAI
Imports Tortenix.Xperios.Models

Partial Public Class TeacherPayClaim_SelectPayClaimDatesViewModel
    Inherits ListItemBaseViewModel

    ''' <summary>
    ''' Reference to the container collection class
    ''' </summary>
    Public Overloads ReadOnly Property ParentCollection As TeacherPayClaim_SelectPayClaimDatesViewModelCollection
        Get
            Return Me.ParentListCollection
        End Get
    End Property

    ''' <summary>
    ''' Reference to the model for this instance of this viewmodel class
    ''' </summary>
    Public Overloads Property ItemModel As TeacherPayClaim_SelectPayClaimDatesModel
        Get
            Return Me.ItemModelBase
        End Get
        Set(value As TeacherPayClaim_SelectPayClaimDatesModel)
            Me.ItemModelBase = value
        End Set
    End Property

#Region " UPDATEABLE IMPLEMENTATION "

    ''' <summary>
    ''' Reference to the (parent) updateable viewmodel
    ''' </summary>
    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            ' The null-conditional returns Nothing when no parent collection is set, such as
            ' in design mode, instead of throwing.
            Return Me.ParentCollection?.ParentUpdateableViewModel
        End Get
    End Property

    ''' <summary>
    ''' Reference to the (parent) viewmodel container that can hold updateable viewmodels
    ''' </summary>
    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            Return Me.ParentCollection?.ParentContainerViewModel
        End Get
    End Property

#End Region

#Region " CONTAINER PARENT IMPLEMENTATION "


#End Region

#Region " CONSTRUCTOR "

    ''' <summary>
    ''' Standard constructor for this class
    ''' </summary>
    ''' <param name="ParentCollection">List viewmodel collection class that holds these viewmodel classes</param>
    ''' <param name="Attach">Whether this instance viewmodel is attached to the container collection (generally should be except for user cancels)</param>
    Public Sub New(ParentCollection As TeacherPayClaim_SelectPayClaimDatesViewModelCollection, Attach As Boolean)
        MyBase.New()
        ' In design mode no parent collection is stored and nothing is added to a list, so
        ' ParentCollection and the parent references return Nothing.
        If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode = False Then
            Me.ParentListCollection = ParentCollection
            Me.Attached = Attach
            ' A detached instance stays out of VmList, and its setters then never flag the
            ' collection as modified.
            If Attach = True Then Me.ParentCollection.VmList.Add(Me)
        End If
        Me.ItemTypeDsc = "TeacherPayClaim_SelectPayClaimDatess"
        ' This runs in both design and normal mode, after the parent and attach state are set.
        Me.InitialiseViewModel()
        Me.DefineMenuToolBar()
    End Sub

    ''' <summary>
    ''' Shared read-only property returning a new instance of the viewmodel for use in the VS designer
    ''' </summary>
    ''' <returns>New instance of the viewmodel for use in the VS designer</returns>
    Public Shared ReadOnly Property TeacherPayClaim_SelectPayClaimDatesViewModel_DesignMode As TeacherPayClaim_SelectPayClaimDatesViewModel
        Get
            ' The new collection and Attach flag only take effect outside design mode; in the
            ' designer the constructor ignores both.
            Dim VM = New TeacherPayClaim_SelectPayClaimDatesViewModel(New TeacherPayClaim_SelectPayClaimDatesViewModelCollection, True)
            Dim Mdl As New Models.TeacherPayClaim_SelectPayClaimDatesModel
            VM.ItemModelBase = Mdl
            Return VM
        End Get
    End Property

#End Region

End Class
