' Loads the attendance breakdown rows for one activity plan year from DiaryProxy and wraps each
' returned model in an item view model that attaches itself to the collection's VmList. Item view
' models expose PupilCount and RegisterKeyDsc, each with a label, visibility, tooltip and (for
' PupilCount) checked companion property. Edits are written into the model and flag the item and,
' when attached, the parent collection as modified. Parent links are held on the collection, and
' items read them through ParentCollection. Constructors set the parent references before calling
' InitialiseViewModel and then DefineMenuToolBar.
Imports Tortenix.Xperios.ViewModels
Imports System.Drawing
Imports System.Dynamic
Imports System.Net.Mail
Imports System.Security.Claims
Imports Microsoft.SqlServer.Management.SqlParser
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Galsania.Models
Imports Zendevio.ViewModels

Namespace Global.Tortenix.Xperios.ViewModels
  Public Class Diary_SelectAttendanceBreakdownByActivityPlanYearViewModelCollection
    Inherits ListBaseViewModelCollection(Of Diary_SelectAttendanceBreakdownByActivityPlanYearViewModel)

#Region " constructors "

    ''' <summary>
    ''' Sets no parents and skips InitialiseViewModel and DefineMenuToolBar; the design-mode
    ''' property below builds its throwaway collection this way.
    ''' </summary>
    Public Sub New()
    End Sub


    ''' <summary>
    ''' For a collection owned only by a container: both updateable parents are cleared and the
    ''' collection is marked as not a dependency before initialisation runs.
    ''' </summary>
    Public Sub New(ParentContainerViewModel As IContainerViewModel)
      ParentUpdateableViewModel = Nothing
      ParentViewModel = Nothing
      IsDependancyViewModel = False
      Me.ParentContainerViewModel = ParentContainerViewModel

      Me.InitialiseViewModel()
      Me.DefineMenuToolBar()
    End Sub


    Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel,
                   ParentContainerViewModel As IContainerViewModel,
                   Optional ParentViewModel As IUpdateableViewModel = Nothing)
      Me.ParentUpdateableViewModel = ParentUpdateableViewModel
      ' When ParentViewModel is omitted it defaults to the updateable parent, so both references
      ' then point at the same object.
      If ParentViewModel Is Nothing Then
        Me.ParentViewModel = ParentUpdateableViewModel
      Else
        Me.ParentViewModel = ParentViewModel
      End If
      Me.ParentContainerViewModel = ParentContainerViewModel

      Me.InitialiseViewModel()
      Me.DefineMenuToolBar()
    End Sub

#End Region

#Region " copy constructors "

    ''' <summary>
    ''' The item constructor with Attach True already appends the new view model to VmList, so this
    ''' both creates and inserts the item. Unlike LoadListAsync, it does not await
    ''' InitialiseDataloadAsync.
    ''' </summary>
    Public Function Add(Diary_SelectAttendanceBreakdownByActivityPlanYearModel As Diary_SelectAttendanceBreakdownByActivityPlanYearModel) As Diary_SelectAttendanceBreakdownByActivityPlanYearViewModel
      Return New Diary_SelectAttendanceBreakdownByActivityPlanYearViewModel(Me, True) With {.ItemModel = Diary_SelectAttendanceBreakdownByActivityPlanYearModel}
    End Function

#End Region

#Region " data access "

    Public Async Function GetItemsAsync(ActivityPlanYear As Guid) As Task(Of ServerModelListReplyContext(Of Diary_SelectAttendanceBreakdownByActivityPlanYearModel))
      Dim ServerReply = Await New Tortenix.Xperios.DataProxy.DiaryProxy(Me.UseMaster, False).SelectAttendanceBreakdownByActivityPlanYearAsync(ActivityPlanYear)
      ' The reply is returned whether or not it succeeded, so callers can inspect Success
      ' themselves.
      Await LoadListAsync(ServerReply)
      Return ServerReply
    End Function

    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of Diary_SelectAttendanceBreakdownByActivityPlanYearModel)) As Task
      ' On a failed reply the current VmList is left untouched, but RefreshCollectionList still
      ' runs in both cases.
      If ServerReply.Success Then
        Me.VmList.Clear()
        For Each Model In ServerReply.ModelList
          ' The constructor with Attach True adds the item to VmList, and each item's data load is
          ' awaited before the next is created, so items load one at a time in reply order. An
          ' empty ModelList leaves an empty list.
          Await New Diary_SelectAttendanceBreakdownByActivityPlanYearViewModel(Me, True) With {.ItemModel = Model}.InitialiseDataloadAsync
        Next
        ' Raised once after all items are added rather than once per item.
        Me.RaisePropertyChanged("vmList")
      End If
      Me.RefreshCollectionList()

    End Function

#End Region

  End Class

  Public Class Diary_SelectAttendanceBreakdownByActivityPlanYearViewModel
    Inherits ListItemBaseViewModel

#Region " properties "


    Public ReadOnly Property ParentCollection As Diary_SelectAttendanceBreakdownByActivityPlanYearViewModelCollection
      Get
        ' ParentListCollection is only assigned outside design mode, so this returns Nothing for
        ' design-time instances.
        Return CType(MyBase.ParentListCollection, Diary_SelectAttendanceBreakdownByActivityPlanYearViewModelCollection)
      End Get
    End Property

    Public Overloads Property ItemModel As Diary_SelectAttendanceBreakdownByActivityPlanYearModel
      Get
        Return CType(Me.ItemModelBase, Diary_SelectAttendanceBreakdownByActivityPlanYearModel)
      End Get
      Set(value As Diary_SelectAttendanceBreakdownByActivityPlanYearModel)
        Me.ItemModelBase = value
      End Set
    End Property

    ''' <summary>Gets the value held by the model for the [PupilCount] field.</summary>
    ''' <value>A System.Nullable(Of Integer) value.</value>
    ''' <returns>Returns System.Nullable(Of Integer)</returns>
    <VSEditor("", "PupilCount")>
    Public Property PupilCount As System.Nullable(Of Integer)
      Get
        ' Design mode returns a fixed sample value so the designer has something to show.
        If Bootstrapper.IsDesignMode Then Return 1
        If ItemModel IsNot Nothing Then
          If ItemModel.PupilCount IsNot Nothing Then Return ItemModel.PupilCount
        End If
        Return Nothing
      End Get
      Set(value As System.Nullable(Of Integer))
        If ItemModel IsNot Nothing Then
          Dim PreviousValue As System.Nullable(Of Integer) = ItemModel.PupilCount
          ' Change notifications fire only when ChangePropertyValue reports a change. The modified
          ' flags and PropertyModified below run regardless, so assigning the same value still
          ' marks the item and collection as modified.
          If Me.ChangePropertyValue(ItemModel.PupilCount, value, "PupilCount") Then
            Me.RaisePropertyChanged("PupilCount")
            Me.RaisePropertyChanged("PupilCount_Visible")
          End If
          ItemModel.MarkAsModified()
          ' Only attached items propagate the modified flag to the collection.
          If Me.Attached Then Me.ParentCollection.Modified = True
          Me.Modified = True
          Me.PropertyModified(Of System.Nullable(Of Integer))("PupilCount", PreviousValue, True)
        End If
      End Set
    End Property

    Public ReadOnly Property PupilCount_Label As String
      Get
        Dim DefaultLabelDsc As String = ""
        ' When UserGetLabelDsc returns False, the label falls back to the language string keyed
        ' "PupilCount", which defaults to "Pupil Count".
        If UserGetLabelDsc("PupilCount", DefaultLabelDsc) = False Then
          DefaultLabelDsc = GalsaniaLanguage.GetLanguageString("PupilCount", "Pupil Count")
        End If
        Return DefaultLabelDsc
      End Get
    End Property

    Public Property PupilCount_IsChecked As Boolean
      Get
        ' Checked simply means PupilCount holds a value; in design mode this is always True
        ' because the getter returns 1.
        Return (Me.PupilCount.HasValue)
      End Get
      Set(value As Boolean)
        Dim PreviousValue As Boolean = Me.PupilCount.HasValue
        ' Only unchecking is acted on: it clears PupilCount through its setter, which raises the
        ' modification tracking. Checking does not assign any value.
        If value = False Then
          Me.PupilCount = Nothing
        End If
        Me.RaisePropertyChanged("PupilCount_IsChecked")
        Me.RaisePropertyChanged("PupilCount_Visible")
        Me.PropertyModified(Of Boolean)("PupilCount_IsChecked", PreviousValue, True)
      End Set
    End Property
    ''' <summary>Gets the user visibility setting for the field [PupilCount].</summary>
    ''' <returns>System.Boolean</returns>
    Public ReadOnly Property PupilCount_Visible As Boolean
      Get
        Dim VisibilityStatus As Boolean
        ' In read-only mode a Mandatory field is hidden when it equals zero. For example, 0 is
        ' hidden and 5 is shown. Nothing compared with 0 yields Nothing, which If treats as False,
        ' so a null count is shown.
        Select Case Me.UserCodeCheckVisibility("PupilCount")
          Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
          Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
          Case TortenixCoreEnums.CheckVisibilityEnum.Mandatory
            If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyMode Then
              If Me.PupilCount = 0 Then
                VisibilityStatus = False
              Else
                VisibilityStatus = True
              End If
            Else
              VisibilityStatus = True
            End If
          ' Any other visibility result hides the field.
          Case Else : Return False
        End Select
        Return VisibilityStatus
      End Get
    End Property

    Public ReadOnly Property PupilCount_ToolTip As String
      Get
        Dim ToolTip As String = Me.UserDefinedToolTip("PupilCount")
        ' Falls back to a fixed prompt when there is no user-defined tooltip.
        If ToolTip = "" Then ToolTip = "Enter PupilCount"
        Return ToolTip
      End Get
    End Property

    ''' <summary>Gets the value held by the model for the [RegisterKeyDsc] field.</summary>
    ''' <value>A System.String value.</value>
    ''' <returns>Returns System.String</returns>
    <VSEditor("tblRegisterKey", "RegisterKeyDsc", MaxLength:=50)>
    Public Property RegisterKeyDsc As String
      Get
        If Bootstrapper.IsDesignMode Then Return "(RegisterKeyDsc Value)"
        If ItemModel IsNot Nothing Then Return ItemModel.RegisterKeyDsc
        Return Nothing
      End Get
      Set(value As String)
        ' Assigning Nothing is ignored, so the description cannot be cleared to Nothing this way;
        ' an empty string is still accepted.
        If value IsNot Nothing Then
          If ItemModel IsNot Nothing Then
            Dim PreviousValue As String = ItemModel.RegisterKeyDsc
            If Me.ChangePropertyValue(ItemModel.RegisterKeyDsc, value, "RegisterKeyDsc") Then
              Me.RaisePropertyChanged("RegisterKeyDsc")
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            Me.PropertyModified(Of String)("RegisterKeyDsc", PreviousValue, True)
          End If
        End If
      End Set
    End Property

    Public ReadOnly Property RegisterKeyDsc_Label As String
      Get
        Dim DefaultLabelDsc As String = ""
        If UserGetLabelDsc("RegisterKeyDsc", DefaultLabelDsc) = False Then
          DefaultLabelDsc = GalsaniaLanguage.GetLanguageString("RegisterKeyDsc", "Register Key")
        End If
        Return DefaultLabelDsc
      End Get
    End Property

    ''' <summary>Gets the user visibility setting for the field [RegisterKeyDsc].</summary>
    ''' <returns>System.Boolean</returns>
    Public ReadOnly Property RegisterKeyDsc_Visible As Boolean
      Get
        Dim VisibilityStatus As Boolean
        Select Case Me.UserCodeCheckVisibility("RegisterKeyDsc")
          Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
          Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
          Case TortenixCoreEnums.CheckVisibilityEnum.Mandatory
            If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyMode Then
              ' VB string comparison treats Nothing as equal to "", so in read-only Mandatory mode
              ' both an empty and a null description are hidden.
              Select Case Me.RegisterKeyDsc
                Case "" : VisibilityStatus = False
                Case Else : VisibilityStatus = True
              End Select
            Else : VisibilityStatus = True
            End If
          Case Else : Return False
        End Select
        Return VisibilityStatus
      End Get
    End Property

    Public ReadOnly Property RegisterKeyDsc_ToolTip As String
      Get
        Dim ToolTip As String = Me.UserDefinedToolTip("RegisterKeyDsc")
        If ToolTip = "" Then ToolTip = "Enter RegisterKeyDsc"
        Return ToolTip
      End Get
    End Property


    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
      Get
        ' Design-time items have no ParentCollection, so both parent lookups return Nothing.
        If ParentCollection Is Nothing Then Return Nothing
        Return ParentCollection.ParentUpdateableViewModel
      End Get
    End Property


    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
      Get
        If ParentCollection Is Nothing Then Return Nothing
        Return ParentCollection.ParentContainerViewModel
      End Get
    End Property


#End Region

#Region " constructors "

    Public Sub New(ParentCollection As Diary_SelectAttendanceBreakdownByActivityPlanYearViewModelCollection, Attach As Boolean)
      ' In design mode there is no parent link and no attachment, which keeps designer instances
      ' out of any list.
      If Not Bootstrapper.IsDesignMode Then
        Me.ParentListCollection = ParentCollection
        Me.Attached = Attach
        ' Attach True self-registers the item in the collection, so callers must not add it to
        ' VmList again.
        If Attach Then Me.ParentCollection.VmList.Add(Me)
      End If
      Me.ItemTypeDsc = "Diary_SelectAttendanceBreakdownByActivityPlanYears"

      Me.InitialiseViewModel()
      Me.DefineMenuToolBar()
    End Sub

#End Region

#Region " design mode "

    Public Shared ReadOnly Property Diary_SelectAttendanceBreakdownByActivityPlanYearViewModel_DesignMode As Diary_SelectAttendanceBreakdownByActivityPlanYearViewModel
      Get
        ' Uses an empty model, so outside design mode the getters return Nothing; in design mode
        ' they return the sample values.
        Dim ViewModel As New Diary_SelectAttendanceBreakdownByActivityPlanYearViewModel(New Diary_SelectAttendanceBreakdownByActivityPlanYearViewModelCollection(), True)
        Dim ModelItem As New Diary_SelectAttendanceBreakdownByActivityPlanYearModel()
        ViewModel.ItemModelBase = ModelItem
        Return ViewModel
      End Get
    End Property

#End Region

  End Class
End Namespace
