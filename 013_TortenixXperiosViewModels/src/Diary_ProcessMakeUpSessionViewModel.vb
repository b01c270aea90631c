Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports TortenixCoreEnums = Tortenix.Core.ViewModels.TortenixCoreEnums
#If DEBUG Then
Imports System.Diagnostics
#End If
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

'ViewModel to display Process Make Up Session data and operations to the UI.
''' <summary>
''' List item holding one make-up session processing result. Its only data field is LinesUpdated.
''' </summary>
Public Class Diary_ProcessMakeUpSessionViewModel
    Inherits ListItemBaseViewModel
#Region "Properties"

    ''' <summary>List Collection containing this viewmodel</summary>
    Public ReadOnly Property ParentCollection As Diary_ProcessMakeUpSessionViewModelCollection
        Get
            ' DirectCast passes Nothing through, so this is Nothing in design mode where no
            ' collection is attached. Any other collection type throws.
            Return DirectCast(ParentListCollection, Diary_ProcessMakeUpSessionViewModelCollection)
        End Get
    End Property

    ''' <summary>Item Model for this viewmodel</summary>
    Public Property ItemModel As Diary_ProcessMakeUpSessionModel
        Set
            ItemModelBase = Value
        End Set
        Get
            Return CType(ItemModelBase, Diary_ProcessMakeUpSessionModel)
        End Get
    End Property

#Region "Properties of the ItemModel"
    ''' <summary>Gets or sets the LinesUpdated value held in the ViewModel</summary>
    <VSEditor("", "LinesUpdated")>
    Public Property LinesUpdated As Integer
        Get
            ' Design mode returns a fixed sample value of 1 so the designer has something to
            ' render.
            If Bootstrapper.IsDesignMode Then Return 1
            ' Nothing converts to 0 for an Integer, so a missing model reads as zero.
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.LinesUpdated
        End Get
        Set(ByVal Value As Integer)
            If ItemModel Is Nothing Then Exit Property
            ' The old value is captured before the change so PropertyModified can report it.
            Dim CurrentValue As Integer = ItemModel.LinesUpdated
            If ChangePropertyValue(ItemModel.LinesUpdated, Value, NameOf(LinesUpdated)) Then RaisePropertyChanged(NameOf(LinesUpdated))
            ' These flags are set whenever a model exists, whether or not ChangePropertyValue
            ' reported a change.
            ItemModel.MarkAsModified()
            ' Only an attached item marks its collection as modified.
            If Attached = True Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(NameOf(LinesUpdated), CurrentValue, True)
        End Set
    End Property

    ''' <summary>Gets the UserLabel value of LinesUpdated held in the ViewModel</summary>
    Public ReadOnly Property LinesUpdated_Label As String
        Get
            Dim UserLabel = ""
            ' A user-defined label takes precedence. Otherwise the language string keyed
            ' "LinesUpdated" is used, defaulting to "Lines Updated".
            If UserGetLabelDsc(NameOf(LinesUpdated), UserLabel) = False Then
                Return XperiosLanguage.GetLanguageString("LinesUpdated", "Lines Updated")
            End If
            Return UserLabel
        End Get
    End Property

    ''' <summary>Gets wheher LinesUpdated is visible value held in the ViewModel</summary>
    Public ReadOnly Property LinesUpdated_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(LinesUpdated))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckMode
                    ' In CheckMode the field is always shown outside search mode. In search mode
                    ' it is hidden while the value is zero, for example when no lines were
                    ' updated.
                    If ViewMode <> TortenixCoreEnums.ViewModeEnum.SearchMode Then Return True
                    If LinesUpdated = 0 Then Return False
                    Return True
                Case Else
                    ' Any other enum value stops in debug builds and hides the field otherwise.
                    Debug.Assert(False)
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>Gets the ToolTip of LinesUpdated held in the ViewModel</summary>
    Public ReadOnly Property LinesUpdated_ToolTip As String
        Get
            'Check if there is a usercode tooltip.
            Dim ToolTip As String = UserDefinedToolTip(NameOf(LinesUpdated))
            ' An empty user tooltip falls back to a fixed prompt.
            If ToolTip = "" Then ToolTip = "Enter LinesUpdated"
            Return ToolTip
        End Get
    End Property
#End Region

#End Region
#Region "State Properties"

    ''' <summary>Immediate parent viewmodel, which may which contains this viewmodel. May be different from the Dependency parent. ie Questions have an answer as a dependancy parent, and an invigilator as immediate parent.</summary>
    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            ' Covers design mode, where no collection is set.
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentUpdateableViewModel
        End Get
    End Property

    ''' <summary>Containing viewmodel, used for property modified events.</summary>
    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property

#End Region
#Region "Constructor"

    ''' <summary>ViewModel Constructor</summary>
    ''' <param name="ParentCollection">Owner viewmodel which contains this viewmodel.</param>
    ''' <param name="Attach">Attach this viewmodel to the collection viewmodel? If yes the collection viewmodel is notified. Otherwise it is not aware of the viewmodel.</param>
    Public Sub New(ByVal ParentCollection As Diary_ProcessMakeUpSessionViewModelCollection, ByVal Attach As Boolean)
        ' In design mode the item stays unattached and has no collection, so the designer needs no
        ' live parent.
        If Bootstrapper.IsDesignMode = False Then
            MyBase.ParentListCollection = ParentCollection
            MyClass.Attached = Attach
            If Attach = True Then Me.ParentCollection.VmList.Add(Me)
        End If
        ' Set outside the design-mode check, so it is in place before InitialiseViewModel in both
        ' modes.
        ItemTypeDsc = "Diary_ProcessMakeUpSessions"

        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    ''' <summary>Viewmodel Constructor</summary>
    ''' <remarks>For design mode - DO NOT USE!</remarks>
    Public Shared ReadOnly Property Diary_ProcessMakeUpSessionViewModel_DesignMode As Diary_ProcessMakeUpSessionViewModel
        Get
            ' In design mode the constructor does not attach to this collection. The model is set
            ' through ItemModelBase with default values only.
            Dim VM As Diary_ProcessMakeUpSessionViewModel = New Diary_ProcessMakeUpSessionViewModel(New Diary_ProcessMakeUpSessionViewModelCollection(), True)
            Dim M As Diary_ProcessMakeUpSessionModel = New Diary_ProcessMakeUpSessionModel
            VM.ItemModelBase = M
            Return VM
        End Get
    End Property

#End Region
End Class
