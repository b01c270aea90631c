' Wraps one row returned by the activity-plan lookup by venue, service type, activity and date,
' exposing the plan's Guid and its description for binding. Each field has label, visibility and
' tooltip companions. Rows are built by
' ActivityPlan_SelectByVenueActivityServiceTypeDateViewModelCollection, which creates one attached
' item per returned model. The constructor adds the item to that collection's VmList, and the
' model is assigned only afterwards. Setters write through to the model, flag the model, the item
' and (when attached) the collection as modified, and report the previous value to
' PropertyModified.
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

Partial Public Class ActivityPlan_SelectByVenueActivityServiceTypeDateViewModel
    Inherits ListItemBaseViewModel
    ''' <summary>
    ''' Typed view of the base ParentListCollection; it is Nothing when no collection was assigned,
    ''' which is the case for items constructed in design mode.
    ''' </summary>
    Public Shadows ReadOnly Property ParentCollection As ActivityPlan_SelectByVenueActivityServiceTypeDateViewModelCollection
        Get
            Return DirectCast(MyBase.ParentListCollection, ActivityPlan_SelectByVenueActivityServiceTypeDateViewModelCollection)
        End Get
    End Property

    Public Shadows Property ItemModel As ActivityPlan_SelectByVenueActivityServiceTypeDateModel
        Get
            Return DirectCast(MyBase.ItemModelBase, ActivityPlan_SelectByVenueActivityServiceTypeDateModel)
        End Get
        Set(value As ActivityPlan_SelectByVenueActivityServiceTypeDateModel)
            MyBase.ItemModelBase = value
        End Set
    End Property

    ' ActivityPlan propertty ============================================
    <VSEditor("tblActivityPlan", "ActivityPlan")>
    Public Property ActivityPlan As System.Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If ItemModel Is Nothing Then
                Return Nothing
            Else
                Return ItemModel.ActivityPlan
            End If
        End Get
        Set
            If ItemModel Is Nothing Then Exit Property

            ' The old Guid is captured before ChangePropertyValue runs, so PropertyModified is
            ' told what the field held before this assignment.
            Dim ExistingPropertyValue As System.Guid = ItemModel.ActivityPlan
            If ChangePropertyValue(Of System.Guid)(ItemModel.ActivityPlan, value, "ActivityPlan") Then
                Me.RaisePropertyChanged("ActivityPlan")
            End If
            ' The modified flags are set after every assignment that reaches here, even when
            ' ChangePropertyValue reports no change.
            ItemModel.MarkAsModified()
            ' Only attached items flag their parent collection.
            If Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(Of System.Guid)("ActivityPlan", ExistingPropertyValue, True)
        End Set
    End Property

    Public ReadOnly Property ActivityPlan_Label As String
        Get
            Dim dsc As String = ""
            ' A user-defined label takes precedence; otherwise the language string for key
            ' ActivityPlan is used, with Activity Plan as the fallback text.
            If Not (UserGetLabelDsc("ActivityPlan", dsc)) Then
                dsc = XperiosLanguage.GetLanguageString("ActivityPlan", "Activity Plan")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan")
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Contextual
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Grid Then
                    Else
                    End If
                    Return True
                ' Any visibility result other than No, Yes or Contextual hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("ActivityPlan")
            If ToolTip = "" Then
                ToolTip = "Enter ActivityPlan"
            End If
            Return ToolTip
        End Get
    End Property

    ' ActivityPlanDsc propertty ============================================
    <VSEditor("tblActivityPlan", "ActivityPlanDsc", MaxLength:=100)>
    Public Property ActivityPlanDsc As String
        Get
            ' Design surfaces get placeholder text before ItemModel is consulted, so bindings show
            ' content without a loaded model.
            If Bootstrapper.IsDesignMode Then
                Return "(ActivityPlanDsc Value)"
            End If

            If ItemModel Is Nothing Then
                Return Nothing
            Else
                Return ItemModel.ActivityPlanDsc
            End If
        End Get
        Set
            If ItemModel Is Nothing Then Exit Property
            ' Nothing is ignored instead of written, so the description can never be set to
            ' Nothing through this property, while an empty string is still accepted.
            If value Is Nothing Then Exit Property

            Dim ExistingPropertyValue As String = ItemModel.ActivityPlanDsc
            If ChangePropertyValue(Of String)(ItemModel.ActivityPlanDsc, value, "ActivityPlanDsc") Then
                Me.RaisePropertyChanged("ActivityPlanDsc")
            End If
            ItemModel.MarkAsModified()
            If Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(Of String)("ActivityPlanDsc", ExistingPropertyValue, True)
        End Set
    End Property

    Public ReadOnly Property ActivityPlanDsc_Label As String
        Get
            Dim dsc As String = ""
            If Not (UserGetLabelDsc("ActivityPlanDsc", dsc)) Then
                ' Falls back to the same Activity Plan caption as the ActivityPlan label, so both
                ' fields read alike unless a user label is defined for one of them.
                dsc = XperiosLanguage.GetLanguageString("ActivityPlanDsc", "Activity Plan")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property ActivityPlanDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Contextual
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Grid Then
                        ' In Visual Basic, = treats Nothing as equal to an empty string, so in
                        ' Grid mode the field is hidden both for an empty description and for an
                        ' item with no model; a description such as Summer Term shows it.
                        If Me.ActivityPlanDsc = "" Then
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

    ''' <summary>
    ''' The tooltip comes from user configuration first and only uses the fixed prompt text when
    ''' that returns an empty string.
    ''' </summary>
    Public ReadOnly Property ActivityPlanDsc_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("ActivityPlanDsc")
            If ToolTip = "" Then
                ToolTip = "Enter ActivityPlanDsc"
            End If
            Return ToolTip
        End Get
    End Property

    ' parent and container properties
    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            ' Items without a collection report no parent instead of failing on a missing
            ' reference.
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

    Public Sub New(ParentCollection As ActivityPlan_SelectByVenueActivityServiceTypeDateViewModelCollection, Attach As Boolean)
        ' we should only reference the parent is we are NOT in design mode
        ' if we reference the parent in design mode this triggers the loadworker of the parent which we do not want
        If Not (Bootstrapper.IsDesignMode) Then                             'not design mode
            Me.ParentListCollection = ParentCollection
            Me.Attached = Attach
            ' With Attach True the item puts itself into the collection's VmList, so callers such
            ' as the collection's Add and load methods need no separate add step.
            If Attach Then Me.ParentCollection.VmList.Add(Me)
        End If                                                              'not design mode
        Me.ItemTypeDsc = "ActivityPlan_SelectByVenueActivityServiceTypeDates"                  'identifies collection in toolbar statusbar
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    Public Overloads Shared ReadOnly Property ActivityPlan_SelectByVenueActivityServiceTypeDateViewModel_DesignMode As ActivityPlan_SelectByVenueActivityServiceTypeDateViewModel
        Get
            ' In design mode the constructor ignores the new collection, so the returned item is
            ' unparented and carries only an empty model.
            Dim vm As New ActivityPlan_SelectByVenueActivityServiceTypeDateViewModel(New ActivityPlan_SelectByVenueActivityServiceTypeDateViewModelCollection, True)
            Dim mdl As New ActivityPlan_SelectByVenueActivityServiceTypeDateModel
            vm.ItemModelBase = mdl
            Return vm
        End Get
    End Property
End Class
