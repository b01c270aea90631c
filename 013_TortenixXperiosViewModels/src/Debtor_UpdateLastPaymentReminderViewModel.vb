' Wraps one Debtor_UpdateLastPaymentReminderModel record as a bindable list item inside a
' Debtor_UpdateLastPaymentReminderViewModelCollection. The constructor links the item to its
' collection and, when attached, adds it to the collection's VmList before initialising. The model
' is assigned afterwards through ItemModel. LinesUpdated reads from and writes to that model,
' raises change notifications and passes the modified flag to the model, the item and, for
' attached items, the parent collection. The label, visibility and tooltip properties ask
' user-code hooks first and fall back to fixed defaults.
Option Explicit On
Option Strict On

Partial Public Class Debtor_UpdateLastPaymentReminderViewModel
    Inherits ListItemBaseViewModel
#Region " Parent Properties"

    ''' <summary>
    ''' Return Parent Collection
    ''' </summary>
    Public ReadOnly Property ParentCollection As Debtor_UpdateLastPaymentReminderViewModelCollection
        Get
            ' DirectCast throws if the stored parent list is another collection type. In design
            ' mode no parent is stored, so this gives Nothing.
            Return DirectCast(Me.ParentListCollection, Debtor_UpdateLastPaymentReminderViewModelCollection)
        End Get
    End Property

#End Region
#Region " Item Model"

    ''' <summary>
    ''' Return Debtor_UpdateLastPaymentReminderModel
    ''' </summary>
    Public Property ItemModel As Models.Debtor_UpdateLastPaymentReminderModel
        Get
            ' The typed model lives in the base class's ItemModelBase and this property only casts
            ' it, so a model of another type set through the base would throw here.
            Return DirectCast(Me.ItemModelBase, Models.Debtor_UpdateLastPaymentReminderModel)
        End Get
        Set(ByVal value As Models.Debtor_UpdateLastPaymentReminderModel)
            Me.ItemModelBase = value
        End Set
    End Property

#End Region
#Region " Properities"

    ''' <summary>
    ''' Returns LinesUpdated
    ''' </summary>
    <Core.VSEditor("", "LinesUpdated")>
    Public Property LinesUpdated() As Integer
        Get
            ' Design mode returns a fixed 1, so the designer shows a non-zero value and, by the
            ' visibility rule below, a visible field. With no model the value reads as 0.
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return 1
            If Me.ItemModel Is Nothing Then Return 0
            Return Me.ItemModel.LinesUpdated
        End Get
        Set(ByVal value As Integer)
            If Not Me.ItemModel Is Nothing Then
                'get old value
                Dim OldValue As Integer = Me.ItemModel.LinesUpdated
                ' A change notification is raised only when ChangePropertyValue reports a change.
                ' The modified flags below are set on every assignment while a model is present,
                ' and assignments with no model are ignored.
                If Me.ChangePropertyValue(Of Integer)(Me.ItemModel.LinesUpdated, value, "LinesUpdated") Then
                    Me.RaisePropertyChanged("LinesUpdated")
                End If
                Me.ItemModel.MarkAsModified()
                ' Only attached items, which sit in the parent's VmList, mark the parent
                ' collection as modified.
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified(Of Integer)("LinesUpdated", OldValue, True)
            End If
        End Set
    End Property


    ''' <summary>
    ''' Return Label
    ''' </summary>
    Public ReadOnly Property LinesUpdated_Label() As String
        Get
            'check for user code
            Dim Layout As String = ""
            ' A True result from the user-code hook means Layout now holds the label text to show.
            ' Otherwise the language file lookup is used, with "Lines Updated" as its default.
            If Me.UserGetLabelDsc("LinesUpdated", Layout) Then Return Layout
            'check language file
            Return XperiosLanguage.GetLanguageString("LinesUpdated", "Lines Updated")
        End Get
    End Property

    ''' <summary>
    ''' Return Component Visibility
    ''' </summary>
    Public ReadOnly Property LinesUpdated_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("LinesUpdated")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideComponent
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowComponent
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoDisplay
                    ' In SelectView the field is hidden when the value is zero, because Nothing
                    ' compares as 0 for an Integer. So 0 lines hides it and 3 lines shows it, and
                    ' other view modes always show it.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.SelectView Then
                        If Me.LinesUpdated = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Reached for any visibility result not handled above.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Return ToolTip
    ''' </summary>
    Public ReadOnly Property LinesUpdated_ToolTip() As String
        Get
            Dim ToolTip As String = Me.UserDefinedToolTip("LinesUpdated")
            ' An empty user tooltip falls back to the fixed prompt text.
            If ToolTip = "" Then ToolTip = "Enter LinesUpdated"
            Return ToolTip
        End Get
    End Property

#End Region
#Region " Parent and Container Properties"

    ''' <summary>
    ''' Return Parent updateable VM as Core Interface
    ''' </summary>
    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            ' Without a parent collection, as in design mode, there is no parent view model to
            ' report.
            If Me.ParentCollection Is Nothing Then Return Nothing
            Return Me.ParentCollection.ParentUpdateableViewModel
        End Get
    End Property


    ''' <summary>
    ''' Return Container Viewmodel Interface
    ''' </summary>
    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If Me.ParentCollection Is Nothing Then Return Nothing
            Return Me.ParentCollection.ParentContainerViewModel
        End Get
    End Property


#End Region
#Region " Constructors"

    ''' <summary>
    ''' Constructor
    ''' </summary>
    Public Sub New(ByVal ParentCollection As Debtor_UpdateLastPaymentReminderViewModelCollection,
                   ByVal Attach As Boolean)
        ' In design mode the item is neither linked to a collection nor added to one, so
        ' ParentCollection stays Nothing.
        If Not Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
            Me.ParentListCollection = ParentCollection
            Me.Attached = Attach
            If Attach Then
                ' Because the item attaches itself here, callers that construct it with Attach
                ' True need no separate add step.
                Me.ParentCollection.VmList.Add(Me)
            End If
        End If
        ' The type description and initialisation run in the constructor, before any caller
        ' assigns ItemModel.
        Me.ItemTypeDsc = "Debtor_UpdateLastPaymentReminders"
        Me.InitialiseViewModel()
        Me.DefineMenuToolBar()
    End Sub


    ''' <summary>
    ''' Return a reference to the collection of viewmodels for Design
    ''' </summary>
    Public Shared ReadOnly Property Debtor_UpdateLastPaymentReminderViewModel_DesignMode() As Debtor_UpdateLastPaymentReminderViewModel
        Get
            ' The collection's parameterless constructor does no setup, and in design mode the
            ' item constructor skips attaching, so the item is not added to it. An empty model is
            ' then attached so bound properties have something to read.
            Dim newVM As New Debtor_UpdateLastPaymentReminderViewModel(New Debtor_UpdateLastPaymentReminderViewModelCollection, True)
            Dim newDebtor_UpdateLastPaymentReminderModel As New Models.Debtor_UpdateLastPaymentReminderModel()
            newVM.ItemModelBase = newDebtor_UpdateLastPaymentReminderModel
            Return newVM
        End Get
    End Property

#End Region


End Class
