' Wraps one Configuration_CleanseDatabaseModel record as a list-item view model exposing a single
' LinesUpdated count, plus label, visibility and tooltip properties where user customisation takes
' precedence over defaults. Its collection creates each item and passes itself in. Attached items
' add themselves to the collection's VmList and push modification flags up to it. Parent container
' and updateable view models are not held here but read through the collection. A shared
' design-mode property supplies an item with a blank model.
Imports Tortenix.Core
Imports Tortenix.Core.Attributes
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels


Public Class Configuration_CleanseDatabaseViewModel
    Inherits ListItemBaseViewModel

    ''' <summary>
    ''' Typed view of the base ParentListCollection, which the constructor assigns only outside
    ''' design mode.
    ''' </summary>
    Public Shadows ReadOnly Property ParentCollection As Configuration_CleanseDatabaseViewModelCollection
        Get
            Return Me.ParentListCollection
        End Get
    End Property

    Public Shadows Property ItemModel() As Tortenix.Xperios.Models.Configuration_CleanseDatabaseModel
        Get
            Return Me.ItemModelBase
        End Get
        Set(ByVal value As Tortenix.Xperios.Models.Configuration_CleanseDatabaseModel)
            Me.ItemModelBase = value
        End Set
    End Property

    <VSEditor("", "LinesUpdated")>
    Public Property LinesUpdated As Integer
        Get
            ' Design mode returns a fixed 1; without a model, Return Nothing yields 0 because the
            ' property is an Integer.
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                If ItemModel Is Nothing Then
                    Return Nothing
                Else
                    Return ItemModel.LinesUpdated
                End If
            End If
        End Get
        Set(value As Integer)
            If ItemModel IsNot Nothing Then
                Dim changed As Boolean
                ' Captured before the change so PropertyModified receives the prior value.
                Dim oldValue = ItemModel.LinesUpdated

                changed = ChangePropertyValue(Of Integer)(ItemModel.LinesUpdated, value, "LinesUpdated")
                If changed Then
                    RaisePropertyChanged("LinesUpdated")
                End If
                ' These modification flags are set on every assignment, even when the value is
                ' unchanged; the parent collection is flagged only when this item is attached.
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified(Of Integer)("LinesUpdated", oldValue, True)
            End If
        End Set
    End Property


    Public ReadOnly Property LinesUpdated_Label As String
        Get
            Dim Label As String = ""
            ' A user-defined label takes precedence; otherwise the language lookup falls back to
            ' "Lines Updated".
            If UserGetLabelDsc("LinesUpdated", Label) = True Then
                Return Label
            End If
            Return XperiosLanguage.GetLanguageString("LinesUpdated", "Lines Updated")
        End Get
    End Property
    Public ReadOnly Property LinesUpdated_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LinesUpdated")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultBehaviour
                    ' By default, Standard view mode hides a zero count (LinesUpdated = 0 gives
                    ' False, 5 gives True), while any other view mode shows the field.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Standard Then
                        If LinesUpdated = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property
    Public ReadOnly Property LinesUpdated_ToolTip() As String
        Get
            Dim ToolTip = UserDefinedToolTip("LinesUpdated")
            ' An empty user tooltip falls back to the fixed prompt.
            If ToolTip = "" Then
                ToolTip = "Enter LinesUpdated"
            End If
            Return ToolTip
        End Get
    End Property

    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            ' Returns Nothing for an item with no collection instead of dereferencing it.
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.ParentUpdateableViewModel
            End If
        End Get
    End Property

    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.ParentContainerViewModel
            End If
        End Get
    End Property

    Public Sub New(ParentCollection As Configuration_CleanseDatabaseViewModelCollection, Attach As Boolean)
        MyBase.New()
    
        ' Outside design mode the item links to the collection and, when Attach is True, registers
        ' itself in VmList, so callers must not add it again.
        If Bootstrapper.IsDesignMode = False Then
            Me.ParentListCollection = ParentCollection


            Attached = Attach
            If Attach Then
                Me.ParentCollection.VmList.Add(Me)
            End If

        End If

        Me.ItemTypeDsc = "Configuration_CleanseDatabases"


        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub


    ''' <summary>
    ''' Builds an attached item on a fresh parameterless collection; ItemModelBase is set only after
    ''' construction, so InitialiseViewModel runs with no model.
    ''' </summary>
    Public Shared ReadOnly Property Configuration_CleanseDatabaseViewModel_DesignMode As Configuration_CleanseDatabaseViewModel
        Get

            Dim viewModel As New Configuration_CleanseDatabaseViewModel(New Configuration_CleanseDatabaseViewModelCollection, True)
            Dim model As New Tortenix.Xperios.Models.Configuration_CleanseDatabaseModel()
            viewModel.ItemModelBase = model
            Return viewModel
        End Get
    End Property
End Class
