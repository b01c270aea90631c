' Represents one DiaryStudentWhereToModel as a list item that can belong to a
' DiaryStudentWhereToViewModelCollection. The constructor links the item to its collection and can
' also append it to the collection's VmList. The typed ParentCollection and ItemModel properties
' cast the base class's untyped storage back to these concrete types. The interface properties
' walk upward through ParentCollection and return Nothing when no collection is linked, as happens
' for instances built in design mode.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios
Imports Tortenix.Xperios.Models

Partial Public Class DiaryStudentWhereToViewModel
    Inherits ListItemBaseViewModel


#Region " Collection Properties "
    ''' <summary>
    ''' DirectCast throws if ParentListCollection holds a different collection type, and it passes
    ''' Nothing through when no parent was linked.
    ''' </summary>
    Public Shadows ReadOnly Property ParentCollection As DiaryStudentWhereToViewModelCollection
        Get
            Return DirectCast(MyBase.ParentListCollection, DiaryStudentWhereToViewModelCollection)
        End Get
    End Property

#End Region

#Region " Model Properties "
    '----------------------------------------------------------------
    '   Expose the Item as a Model
    '----------------------------------------------------------------
    Public Shadows Property ItemModel As DiaryStudentWhereToModel
        Get
            Return DirectCast(MyBase.ItemModelBase, DiaryStudentWhereToModel)
        End Get
        Set(Value As DiaryStudentWhereToModel)
            MyBase.ItemModelBase = Value
        End Set
    End Property

#End Region

#Region " Interface Properties "
    ''' <summary>
    ''' Null-guarded so that an unlinked item, such as one built in design mode, yields Nothing
    ''' instead of failing on ParentCollection.
    ''' </summary>
    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel _
            Implements IUpdateableListItem.ParentUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentUpdateableViewModel
        End Get
    End Property

    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel _
            Implements IListBaseViewModel.ParentContainerViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property


#End Region

#Region " Constructors "
    '----------------------------------------------------------------
    '   Constructor for Child View AND Child Edit ViewModels
    '----------------------------------------------------------------
    Public Sub New(ParentCollection As DiaryStudentWhereToViewModelCollection, Attach As Boolean)

        ' In design mode the parent link and attachment are skipped, so ParentCollection stays
        ' Nothing. The item type, model initialisation and toolbar setup below still run in both
        ' modes.
        If Bootstrapper.IsDesignMode Then
        Else
            Me.ParentListCollection = ParentCollection

            '-- Were we asked to attach ourselves to the parent's collection?
            Me.Attached = Attach
            ' ParentListCollection is assigned just above because Me.ParentCollection reads it,
            ' and adding to VmList before that would dereference Nothing.
            If Attach Then Me.ParentCollection.VmList.Add(Me)
        End If

        '-- Define the ITemTypeDsc
        Me.ItemTypeDsc = "DiaryStudentWhereTo"

        '-- Defines the default properties and Model
        InitialiseViewModel()

        '-- Asks the base to setup the Toolbar.
        DefineMenuToolBar()

    End Sub

    Public Shared Shadows ReadOnly Property DiaryStudentWhereToViewModel_DesignMode As DiaryStudentWhereToViewModel
        Get
            Dim VM As DiaryStudentWhereToViewModel
            Dim Model As DiaryStudentWhereToModel

            VM = New DiaryStudentWhereToViewModel(New DiaryStudentWhereToViewModelCollection, True)

            Model = New DiaryStudentWhereToModel
            ' The empty model replaces whatever InitialiseViewModel set up. Each read of this
            ' property builds a fresh item and a fresh collection.
            VM.ItemModelBase = Model

            Return VM
        End Get
    End Property
#End Region

End Class
