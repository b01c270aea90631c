' Wraps one row of the pay-processed result model as a list item view model owned by a grid
' collection. The constructor links the item to its collection and, when attached, appends it to
' that collection's VmList before initialising. ItemModel reads and writes the base ItemModelBase.
' The RowsUpdated property reads through to that model, and its label, visibility and tooltip
' companions ask user-level overrides first and then fall back to defaults. Parent updateable and
' container view models are reached only through the owning collection.
Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Public Class TeacherPayClaim_SetPayProcessedViewModel
    Inherits Tortenix.Core.ViewModels.ListItemBaseViewModel
#Region "Local Viewmodels"
#End Region

#Region "Constructors"
    'Standard Constructor
    Public Sub New(ByVal ParentCollection As TeacherPayClaim_SetPayProcessedViewModelCollection,
                   ByVal Attach As Boolean)
        MyBase.New()
        ' Outside design mode the item is bound to its collection; in design mode no parent is set
        ' and nothing is added to any list, so a design-time instance stays detached.
        If Not Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode = True Then
            Me.ParentListCollection = ParentCollection
            Me.Attached = Attach

            ' Attaching appends the item to the collection's VmList here, so callers such as Add
            ' and LoadListAsync never insert it themselves.
            If Attach = True Then
                Me.ParentCollection.VmList.Add(Me)
            End If
        End If
        Me.ItemTypeDsc = "TeacherPayClaim_SetPayProcesseds"
        ' Initialisation runs inside the constructor, before any With initializer assigns
        ' ItemModel, so at this point no model is set yet.
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub
#End Region

#Region "Properties"


#Region "Entity Properties"
    ''' <summary>
    ''' Builds a sample item with an empty model for the designer; when called in design mode the
    ''' constructor skips attachment, so the True flag has no effect there.
    ''' </summary>
    Public Shared ReadOnly Property TeacherPayClaim_SetPayProcessedViewModel_DesignMode As TeacherPayClaim_SetPayProcessedViewModel
        Get
            Dim NewVM As New TeacherPayClaim_SetPayProcessedViewModel(New TeacherPayClaim_SetPayProcessedViewModelCollection, True)
            Dim NewModel As New Tortenix.Xperios.Models.TeacherPayClaim_SetPayProcessedModel
            NewVM.ItemModelBase = NewModel
            Return NewVM
        End Get
    End Property
    ''' <summary>
    ''' Entity Model
    ''' </summary>
    Public Property ItemModel As Tortenix.Xperios.Models.TeacherPayClaim_SetPayProcessedModel
        Get
            Return Me.ItemModelBase
        End Get
        Set(ByVal value As Tortenix.Xperios.Models.TeacherPayClaim_SetPayProcessedModel)
            Me.ItemModelBase = value
        End Set
    End Property
    <Tortenix.Core.VSEditor("", "RowsUpdated")>
    Public Property RowsUpdated() As Integer
        Get
            ' The designer always sees 1, which is non-zero, so ShowWhenData keeps the field
            ' visible.
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode = True Then
                Return 1
            End If
            ' Without a model the count reads as 0.
            If Not (ItemModel Is Nothing) Then
                Return ItemModel.RowsUpdated
            Else
                Return 0
            End If

        End Get
        Set(ByVal value As Integer)
            ' Writes are ignored when no model is assigned.
            If Not (ItemModel Is Nothing) Then
                ' The prior value is captured before ChangePropertyValue runs, so PropertyModified
                ' receives what the field held before this write.
                Dim OldValue As Integer = ItemModel.RowsUpdated
                If ChangePropertyValue(ItemModel.RowsUpdated, value, "RowsUpdated") = True Then
                    RaisePropertyChanged("RowsUpdated")
                End If
                ' These flags are set even when ChangePropertyValue reports no change, so writing
                ' the same value still marks the model, the item and, if attached, the collection
                ' as modified.
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    Me.ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("RowsUpdated", OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property RowsUpdated_Label As String
        Get
            Dim LabelDsc As String = ""
            ' A user-defined label wins; otherwise the language lookup is used, with "Rows
            ' Updated" as its default text.
            If UserGetLabelDsc("RowsUpdated", LabelDsc) Then
                Return LabelDsc
            End If
            Return Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("RowsUpdated", "Rows Updated")
        End Get
    End Property
    Public ReadOnly Property RowsUpdated_Visible As Boolean
        Get
            ' Any result other than the three handled cases hides the field.
            Select Case UserCodeCheckVisibility("RowsUpdated")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                ' In view mode a count of 0 hides the field and 3 shows it. In any other view mode
                ' the field is always shown.
                Case CheckVisibilityEnum.ShowWhenData
                    If Me.ViewMode = ViewModeEnum.ViewMode Then
                        If RowsUpdated = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False

            End Select

        End Get
    End Property
    'Tooltip
    Public ReadOnly Property RowsUpdated_ToolTip As String
        Get
            ' In VB a Nothing string compares equal to "", so both a missing and an empty user
            ' tooltip fall back to the default text.
            Dim ToolTip As String = UserDefinedToolTip("RowsUpdated")
            If ToolTip = "" Then
                ToolTip = "Enter RowsUpdated"
            End If
            Return ToolTip
        End Get
    End Property
#End Region

#End Region

#Region "References"
    'Standard Grid Linked Collection or Single Reference
    Public ReadOnly Property ParentCollection() As TeacherPayClaim_SetPayProcessedViewModelCollection
        Get
            Return Me.ParentListCollection
        End Get
    End Property
    Public ReadOnly Property ParentUpdateableViewModel As Tortenix.Core.ViewModels.IUpdateableViewModel
        Get
            ' Returns Nothing when the item has no owning collection.
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.ParentUpdateableViewModel
            End If
        End Get
    End Property
    Public ReadOnly Property ParentContainerViewModel As Tortenix.Core.ViewModels.IContainerViewModel
        Get
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.ParentContainerViewModel
            End If
        End Get
    End Property

#End Region

End Class
