Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

''' <summary>
''' One exam record row of a pupil (ExamRecord_SelectByPupil). The row is read-only; it is
''' filled by ExamRecord_SelectByPupilViewModelCollection.
''' </summary>
Public Class ExamRecord_SelectByPupilViewModel

    Inherits ListItemBaseViewModel

    '''Parent Collection Root Type
    '''Instance Object
    Public Overloads ReadOnly Property ParentCollection() As ExamRecord_SelectByPupilViewModelCollection
        Get
            ParentCollection = CType(MyBase.ParentListCollection, ExamRecord_SelectByPupilViewModelCollection)
            Return ParentCollection
        End Get
    End Property


    '''Instance Object
    Public Overloads Property ItemModel As Tortenix.Xperios.Models.ExamRecord_SelectByPupilModel
        Get
            ItemModel = CType(MyBase.ItemModelBase, Tortenix.Xperios.Models.ExamRecord_SelectByPupilModel)
            Return ItemModel
        End Get
        Set(value As Tortenix.Xperios.Models.ExamRecord_SelectByPupilModel)
            MyBase.ItemModelBase = value
        End Set
    End Property


    Public Overrides ReadOnly Property RootViewModel() As IUpdateableViewModel
        Get
            If Me.ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return Me.ParentCollection.RootViewModel
            End If
        End Get
    End Property


    Public Sub New(ParentCollection As ExamRecord_SelectByPupilViewModelCollection, Attach As Boolean)
        MyBase.New()
        If Not Bootstrapper.IsDesignMode Then
            Me.ParentListCollection = ParentCollection
            Me.Attached = Attach
            If Attach Then
                Me.ParentCollection.VmList.Add(Me)
            End If
        End If
        Me.ItemTypeDsc = "ExamRecord_SelectByPupils"
        Me.InitialiseViewModel()
    End Sub


    Protected Overrides Sub RefreshVisibility()
        Me.UserRefreshVisibility()
    End Sub

End Class
