' Wraps one EventExtra_SelectAvailabilityModel record for a list UI. It exposes the record's
' EventExtra, Capacity and ExtraCount values, each with a label, a visibility flag and a tooltip.
' Getters read through ItemModel, and in design mode they return fixed sample values instead. Each
' setter writes through ChangePropertyValue, marks the model, the item and (when attached) the
' owning collection as modified, and reports the old value to PropertyModified. The constructor
' links the item to its collection; with Attach set it also appends the item to the collection's
' vmList, so the item appears in the list without a separate add step.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Tortenix.Models

Public Class EventExtra_SelectAvailabilityViewModel : Inherits Core.ViewModels.ListItemBaseViewModel

    ''' <summary>
    ''' Set by the constructor outside design mode, and read by the setters and by the parent-view
    ''' lookups below.
    ''' </summary>
    Public Property ParentCollection As EventExtra_SelectAvailabilityViewModelCollection

    ''' <summary>
    ''' Typed view over the base ItemModelBase storage; DirectCast throws if the stored model is of
    ''' another type.
    ''' </summary>
    Public Property ItemModel As Models.EventExtra_SelectAvailabilityModel
        Get
            Return DirectCast(ItemModelBase, Models.EventExtra_SelectAvailabilityModel)
        End Get
        Set(value As Models.EventExtra_SelectAvailabilityModel)
            ItemModelBase = value
        End Set
    End Property


    'EventExtra    EventExtra
    <VSEditor("tblEventExtra", "EventExtra")>
    Public Property EventExtra As Guid
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.EventExtra
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Guid)
            ' The old value is captured before the write so PropertyModified can receive it.
            ' ItemModel is dereferenced without a check, so it must already be assigned before any
            ' setter runs.
            Dim before = ItemModel.EventExtra
            ' Change notification is raised only when ChangePropertyValue reports a change, but
            ' the modified marks below are applied on every assignment, even of an equal value.
            If ChangePropertyValue(ItemModel.EventExtra, value, "EventExtra") Then
                RaisePropertyChanged("EventExtra")
            End If
            ItemModel.MarkAsModified()
            ' Only attached items mark the collection. In design mode the constructor never sets
            ' ParentCollection.
            If Me.Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("EventExtra", before, True)
        End Set
    End Property
    Public ReadOnly Property EventExtra_Label As String
        Get
            Dim Lbl As String = ""
            ' A user-defined label wins when UserGetLabelDsc returns True; otherwise the language
            ' string for the key is used, with "Event Extra" as its default text.
            If Not UserGetLabelDsc("EventExtra", Lbl) Then
                Lbl = Language.GetLanguageString("EventExtra", "Event Extra")
            End If
            Return Lbl
        End Get
    End Property
    Public ReadOnly Property EventExtra_Visible As Boolean
        Get
            ' UseUI and any unmatched result hide the field, Visible shows it, and Auto falls back
            ' to the view mode. For EventExtra, both view-mode branches show it.
            Select Case UserCodeCheckVisibility("EventExtra")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseUI
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Auto
                    'revert to standard  plus data visiblity
                    Select Case Me.ViewMode
                        Case Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Update
                            Return True
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select

        End Get
    End Property
    Public ReadOnly Property EventExtra_ToolTip As String
        Get
            Dim TTip As String = UserDefinedToolTip("EventExtra")
            ' An empty user tooltip falls back to the fixed prompt text.
            If TTip = "" Then
                TTip = "Enter EventExtra"
            End If
            Return TTip
        End Get
    End Property

    'Capacity    Capacity
    <VSEditor("tblEventExtra", "Capacity")>
    Public Property Capacity As Integer
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode Then
                Return 1
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.Capacity
                Else
                    ' Nothing converts to 0 for an Integer, so an item without a model reads as
                    ' capacity 0.
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Integer)
            Dim before = ItemModel.Capacity
            If ChangePropertyValue(ItemModel.Capacity, value, "Capacity") Then
                RaisePropertyChanged("Capacity")
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("Capacity", before, True)
        End Set
    End Property
    Public ReadOnly Property Capacity_Label As String
        Get
            Dim Lbl As String = ""
            If Not UserGetLabelDsc("Capacity", Lbl) Then
                Lbl = Language.GetLanguageString("Capacity", "Capacity")
            End If
            Return Lbl
        End Get
    End Property
    Public ReadOnly Property Capacity_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Capacity")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseUI
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Auto
                    'revert to standard  plus data visiblity
                    Select Case Me.ViewMode
                        ' Nothing compares as 0 for an Integer, so in Update mode a capacity of 0
                        ' hides the field while a capacity of 5 shows it. All other view modes
                        ' show it.
                        Case Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Update
                            'Show if data present
                            If Me.Capacity = Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select

        End Get
    End Property
    Public ReadOnly Property Capacity_ToolTip As String
        Get
            Dim TTip As String = UserDefinedToolTip("Capacity")
            If TTip = "" Then
                TTip = "Enter Capacity"
            End If
            Return TTip
        End Get
    End Property

    'ExtraCount    ExtraCount
    <VSEditor("", "ExtraCount")>
    Public Property ExtraCount As Integer?
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode Then
                Return 1
            Else
                If ItemModel IsNot Nothing Then
                    ' A null model value is passed through as Nothing, so the result holds no
                    ' value rather than 0.
                    If ItemModel.ExtraCount.HasValue Then
                        Return ItemModel.ExtraCount
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Integer?)
            Dim before = ItemModel.ExtraCount
            If ChangePropertyValue(ItemModel.ExtraCount, value, "ExtraCount") Then
                RaisePropertyChanged("ExtraCount")
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("ExtraCount", before, True)
        End Set
    End Property
    Public ReadOnly Property ExtraCount_Label As String
        Get
            Dim Lbl As String = ""
            If Not UserGetLabelDsc("ExtraCount", Lbl) Then
                Lbl = Language.GetLanguageString("ExtraCount", "Extra Count")
            End If
            Return Lbl
        End Get
    End Property
    ''' <summary>
    ''' Binds a checkbox to whether ExtraCount currently holds a value.
    ''' </summary>
    Public Property ExtraCount_IsChecked As Boolean
        Get
            Return ExtraCount.HasValue
        End Get
        Set(value As Boolean)
            ' Captured before any change so PropertyModified receives the previous checked state.
            Dim before As Boolean = ExtraCount.HasValue
            ' Unchecking clears ExtraCount through its own setter, which also marks the item
            ' modified. Checking leaves the value as it is, so the getter stays False until a
            ' number is entered.
            If value = False Then
                Dim val As Integer? = Nothing
                ExtraCount = val
            Else
            End If

            ' Both the checkbox and the visibility depend on ExtraCount, so both are re-announced
            ' after any change.
            RaisePropertyChanged("ExtraCount_IsChecked")
            RaisePropertyChanged("ExtraCount_Visible")

            PropertyModified("ExtraCount_IsChecked", before, True)
        End Set
    End Property
    Public ReadOnly Property ExtraCount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExtraCount")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseUI
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Auto
                    'revert to standard  plus data visiblity
                    Select Case Me.ViewMode
                        ' GetValueOrDefault turns null into 0, so in Update mode an empty count
                        ' and a count of 0 both hide the field, while 3 shows it.
                        Case Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Update
                            'Show if data present
                            If Me.ExtraCount.GetValueOrDefault() = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select

        End Get
    End Property
    Public ReadOnly Property ExtraCount_ToolTip As String
        Get
            Dim TTip As String = UserDefinedToolTip("ExtraCount")
            If TTip = "" Then
                TTip = "Enter ExtraCount"
            End If
            Return TTip
        End Get
    End Property


#Region "Common ViewModel"
    Public ReadOnly Property FormWidth As Integer
        Get
            ' Any user width above 0 is used; 0 or less falls back to 800, so 0 gives 800 and 1024
            ' gives 1024.
            If UserGetFormWidth() > 0 Then
                Return UserGetFormWidth()
            Else
                Return 800
            End If
        End Get
    End Property
    Public ReadOnly Property FormHeight As Integer
        Get
            ' Same rule for height: a user height above 0 is used, otherwise 300.
            If UserGetFormHeight() > 0 Then
                Return UserGetFormHeight()
            Else
                Return 300
            End If
        End Get
    End Property
    Public ReadOnly Property ParentRecordCardViewModel() As Core.ViewModels.IRecordCardBaseViewModel
        Get
            ' Parent links come only from the collection, so an item without one returns Nothing.
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.ParentRecordCardViewModel
            End If
        End Get
    End Property
    Public ReadOnly Property ParentContainerViewModel() As Core.ViewModels.IContainerViewModel
        Get
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.ParentContainerViewModel
            End If

        End Get
    End Property
#End Region


#Region "Init"

    Public Sub New(ParentCollection As EventExtra_SelectAvailabilityViewModelCollection, Attach As Boolean)
        If Not Bootstrapper.isDesignMode Then
            Me.ParentCollection = ParentCollection
            Me.Attached = Attach
            ' Attaching registers the item in the collection's vmList during construction, so
            ' adding it again would list it twice.
            If Attach Then
                Me.ParentCollection.vmList.Add(Me)
            End If
        End If
        ' Runs in design mode too, but skips the toolbar setup there.
        ViewModelInitialisation()
    End Sub
    Private Sub ViewModelInitialisation()
        Me.SelectedTabIndex = 0
        ItemTypeDsc = "EventExtra_SelectAvailabilitys"
        If Not Bootstrapper.isDesignMode Then
            DefineMenuToolBar()
        End If
    End Sub
    ''' <summary>
    ''' Builds a fresh instance with an empty model on every access, giving the designer sample
    ''' data.
    ''' </summary>
    Public Shared ReadOnly Property EventExtra_SelectAvailabilityViewModel_DesignMode As EventExtra_SelectAvailabilityViewModel
        Get
            Dim EventExtra_SelectAvailabilityVM As New EventExtra_SelectAvailabilityViewModel(New EventExtra_SelectAvailabilityViewModelCollection(), True)
            EventExtra_SelectAvailabilityVM.ItemModel = New Models.EventExtra_SelectAvailabilityModel
            Return EventExtra_SelectAvailabilityVM
        End Get
    End Property

#End Region

End Class
