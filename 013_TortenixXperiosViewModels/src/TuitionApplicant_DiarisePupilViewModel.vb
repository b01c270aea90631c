' Wraps one diarise-pupil model row so it can be shown and edited in a list. It exposes the row's
' diary-record count along with a label, a visibility rule and a tooltip for that field. Reads and
' writes go through ItemModel, which stands over the base ItemModelBase. An edit sets the modified
' flag on the model, on this item and, when the item is attached, on the owning collection. Parent
' links resolve through the owning collection, which the constructor stores outside design mode
' and, when asked to attach, joins by adding the item to its VmList.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.DataEnums
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels
Imports System.Windows

Public Class TuitionApplicant_DiarisePupilViewModel
    Inherits ListItemBaseViewModel

#Region " Public Shared Properties "

    ''' <summary>
    ''' Builds a fresh instance on every read from an empty collection and an empty model. When read
    ''' in design mode, the constructor skips parent wiring, so the instance is not added to that
    ''' collection.
    ''' </summary>
    Public Shared ReadOnly Property TuitionApplicant_DiarisePupilViewModel_DesignMode() As TuitionApplicant_DiarisePupilViewModel

        Get

            Dim ViewModel = New TuitionApplicant_DiarisePupilViewModel(New TuitionApplicant_DiarisePupilViewModelCollection(), True)
            Dim Model = New TuitionApplicant_DiarisePupilModel

            ViewModel.ItemModelBase = Model

            Return ViewModel

        End Get

    End Property
#End Region

#Region " Public Properties "

    Public ReadOnly Property ParentCollection As TuitionApplicant_DiarisePupilViewModelCollection
        Get
            Return ParentListCollection
        End Get
    End Property

    Public Property ItemModel As TuitionApplicant_DiarisePupilModel
        Set(Value As TuitionApplicant_DiarisePupilModel)
            ItemModelBase = Value
        End Set
        Get
            Return ItemModelBase
        End Get
    End Property

    <VSEditor("", "NoOfDiaryRecordsAdded")>
    Public Property NoOfDiaryRecordsAdded() As Integer
        Get
            ' Designers see a fixed count of 1. With no model, Nothing converts to 0 for this
            ' Integer.
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel Is Nothing Then
                Return Nothing
            Else
                Return ItemModel.NoOfDiaryRecordsAdded
            End If
        End Get
        Set(value As Integer)

            If ItemModel IsNot Nothing Then

                ' Captured before the change so that PropertyModified receives the previous value.
                Dim OldValue As Integer = ItemModel.NoOfDiaryRecordsAdded

                If ChangePropertyValue(Of Integer)(ItemModel.NoOfDiaryRecordsAdded, value, "NoOfDiaryRecordsAdded") Then
                    RaisePropertyChanged("NoOfDiaryRecordsAdded")
                End If

                ItemModel.MarkAsModified()
                ' Only an attached item flags its parent collection; a detached item changes only
                ' itself and its model.
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True

                Call PropertyModified("NoOfDiaryRecordsAdded", OldValue, True)

            End If

        End Set
    End Property

    Public ReadOnly Property NoOfDiaryRecordsAdded_Label() As String
        Get
            Dim LabelDesc As String = ""
            ' A user-defined label takes priority. Otherwise the language lookup is used, with the
            ' English default as its fallback.
            If UserGetLabelDsc("NoOfDiaryRecordsAdded", LabelDesc) = False Then
                LabelDesc = XperiosLanguage.GetLanguageString("NoOfDiaryRecordsAdded", "No Of Diary Records Added")
            End If
            Return LabelDesc
        End Get
    End Property

    Public ReadOnly Property NoOfDiaryRecordsAdded_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("NoOfDiaryRecordsAdded")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NeverShow
                    Return False

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True

                ' Example: in View mode a count of 0 hides the field and a count of 3 shows it. In
                ' any other mode the field shows even at 0.
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideIfViewModeIsViewButZeroOrBlank

                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        If NoOfDiaryRecordsAdded = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

                ' Unrecognised visibility values hide the field.
                Case Else
                    Return False

            End Select

        End Get
    End Property

    Public ReadOnly Property NoOfDiaryRecordsAdded_ToolTip() As String
        Get
            Dim ToolTipTxt = UserDefinedToolTip("NoOfDiaryRecordsAdded")
            ' An empty user tooltip falls back to a generated prompt.
            If ToolTipTxt = "" Then ToolTipTxt = "Enter NoOfDiaryRecordsAdded"
            Return ToolTipTxt
        End Get
    End Property
    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            ' Nothing when the item has no parent collection, as with a design-mode instance.
            Return If(ParentCollection Is Nothing, Nothing, ParentCollection.ParentUpdateableViewModel)
        End Get
    End Property

    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            Return If(ParentCollection Is Nothing, Nothing, ParentCollection.ParentContainerViewModel)
        End Get
    End Property

#End Region

#Region " Public Sub New "

    Public Sub New(ParentCollection As TuitionApplicant_DiarisePupilViewModelCollection, Attach As Boolean)

        ' In design mode no parent is stored and nothing is attached, so ParentCollection stays
        ' Nothing.
        If Not Bootstrapper.IsDesignMode Then
            ParentListCollection = ParentCollection
            Attached = Attach
            ' Attaching puts the item into the parent's VmList here, so the collection's Add and
            ' load loop only need to construct it.
            If Attach Then Me.ParentCollection.VmList.Add(Me)
        End If

        ' Set before InitialiseViewModel and DefineMenuToolBar run.
        ItemTypeDsc = "TuitionApplicant_DiarisePupils"

        InitialiseViewModel()

        Call DefineMenuToolBar()

    End Sub

#End Region

End Class
