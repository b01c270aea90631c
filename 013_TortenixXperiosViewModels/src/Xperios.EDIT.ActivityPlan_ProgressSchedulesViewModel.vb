' Wraps one progress-schedule model so a list can bind to its single RecordsCreated count, with
' label, visibility and tooltip companions for that field. Items belong to an
' ActivityPlan_ProgressSchedulesViewModelCollection. The constructor links the item to that
' collection and, when attached, adds it to the collection's VmList. Writes through the setter
' mark the model, the item and the collection as modified. Parent updateable and container view
' models are read through the collection rather than stored on the item.
Option Explicit On
Option Infer Off
Option Strict On

Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.Utilities
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Models.XperiosCodeTables
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class ActivityPlan_ProgressSchedulesViewModel
    Inherits ListItemBaseViewModel
    ''' <summary>
    ''' Typed view of the base ParentListCollection, so it is Nothing whenever no collection was
    ''' assigned, as for items built in design mode.
    ''' </summary>
    Public Shadows ReadOnly Property ParentCollection As ActivityPlan_ProgressSchedulesViewModelCollection
        Get
            Return DirectCast(MyBase.ParentListCollection, ActivityPlan_ProgressSchedulesViewModelCollection)
        End Get
    End Property

    Public Shadows Property ItemModel As ActivityPlan_ProgressSchedulesModel
        Get
            Return DirectCast(MyBase.ItemModelBase, ActivityPlan_ProgressSchedulesModel)
        End Get
        Set(value As ActivityPlan_ProgressSchedulesModel)
            MyBase.ItemModelBase = value
        End Set
    End Property

    ' RecordsCreated propertty ============================================
    <VSEditor("", "RecordsCreated")>
    Public Property RecordsCreated As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            If ItemModel Is Nothing Then
                ' Nothing converts to 0 for an Integer property, so an item without a model reads
                ' as 0, and the contextual grid rule below then hides the field.
                Return Nothing
            Else
                Return ItemModel.RecordsCreated
            End If
        End Get
        Set
            If ItemModel Is Nothing Then Exit Property

            ' The old value is captured before ChangePropertyValue runs, so PropertyModified
            ' receives what the field held before this assignment.
            Dim ExistingPropertyValue As Integer = ItemModel.RecordsCreated
            If ChangePropertyValue(Of Integer)(ItemModel.RecordsCreated, value, "RecordsCreated") Then
                Me.RaisePropertyChanged("RecordsCreated")
            End If
            ' The model and the item are flagged as modified after every assignment that reaches
            ' this point, whether or not ChangePropertyValue reported a change.
            ItemModel.MarkAsModified()
            ' Only attached items flag their parent collection.
            If Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(Of Integer)("RecordsCreated", ExistingPropertyValue, True)
        End Set
    End Property

    Public ReadOnly Property RecordsCreated_Label As String
        Get
            Dim dsc As String = ""
            ' A user-defined label wins; only when UserGetLabelDsc returns False is the language
            ' string for key RecordsCreated used, with Records Created as its fallback text.
            If Not (UserGetLabelDsc("RecordsCreated", dsc)) Then
                dsc = XperiosLanguage.GetLanguageString("RecordsCreated", "Records Created")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property RecordsCreated_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RecordsCreated")
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                ' Contextual shows the field in every view mode except Grid, where a count of 0
                ' hides it and any other count, such as 5, shows it.
                Case TortenixCoreEnums.CheckVisibilityEnum.Contextual
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Grid Then
                        If Me.RecordsCreated = 0 Then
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

    Public ReadOnly Property RecordsCreated_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("RecordsCreated")
            ' An empty user tooltip falls back to the fixed prompt text.
            If ToolTip = "" Then
                ToolTip = "Enter RecordsCreated"
            End If
            Return ToolTip
        End Get
    End Property

    ' parent and container properties
    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            ' Items without a collection report no parent instead of failing on the cast result.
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

    Public Sub New(ParentCollection As ActivityPlan_ProgressSchedulesViewModelCollection, Attach As Boolean)
        ' we should only reference the parent is we are NOT in design mode
        ' if we reference the parent in design mode this triggers the loadworker of the parent which we do not want
        If Not (Bootstrapper.IsDesignMode) Then                             'not design mode
            Me.ParentListCollection = ParentCollection
            Me.Attached = Attach
            ' Attached items register themselves in the parent's VmList here, so constructing one
            ' with Attach True is all a caller needs to make it part of the list.
            If Attach Then Me.ParentCollection.VmList.Add(Me)
        End If                                                              'not design mode
        Me.ItemTypeDsc = "ActivityPlan_ProgressScheduless"                  'identifies collection in toolbar statusbar
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    Public Overloads Shared ReadOnly Property ActivityPlan_ProgressSchedulesViewModel_DesignMode As ActivityPlan_ProgressSchedulesViewModel
        Get
            ' A fresh collection is passed with Attach True, but in design mode the constructor
            ' ignores both, so the item stays unparented and only receives an empty model.
            Dim vm As New ActivityPlan_ProgressSchedulesViewModel(New ActivityPlan_ProgressSchedulesViewModelCollection, True)
            Dim mdl As New ActivityPlan_ProgressSchedulesModel
            vm.ItemModelBase = mdl
            Return vm
        End Get
    End Property
End Class
