' Wraps one row returned for an activity plan year and exposes its nullable session number to the
' UI, together with a label, tooltip, checkbox state and visibility flag. The sibling collection
' creates each instance, attaches it to its VmList and assigns the model afterwards, so the
' constructor loads no data itself. An edit to SessionNo is written into the model and marks the
' model, the item and, when attached, the parent collection as modified. It also raises change
' notifications for both the value and its visibility.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Public Class Diary_SelectTermStartSessionNoByActivityPlanYearViewModel
    Inherits ListItemBaseViewModel

#Region "Class Specific Constructors"

    Public Overloads ReadOnly Property ParentCollection As Diary_SelectTermStartSessionNoByActivityPlanYearViewModelCollection
        Get
            Return ParentListCollection
        End Get
    End Property

    Public Overloads Property ItemModel As Diary_SelectTermStartSessionNoByActivityPlanYearModel
        Get
            Return ItemModelBase
        End Get
        Set(value As Diary_SelectTermStartSessionNoByActivityPlanYearModel)
            ItemModelBase = value
        End Set
    End Property

    Public Sub New(ParentCollection As Diary_SelectTermStartSessionNoByActivityPlanYearViewModelCollection, Attach As Boolean)
        ' In design mode the parent link and attachment are skipped, but the type description,
        ' initialisation and toolbar setup still run.
        If Not Bootstrapper.IsDesignMode Then
            ParentListCollection = ParentCollection
            Me.Attached = Attach
            If Attach Then
                ' The item adds itself to the parent's VmList here, so callers such as Add and
                ' LoadListAsync must not add it again.
                Me.ParentCollection.VmList.Add(Me)
            End If
            'Note don't load collection - done by sibling GetItems method
        End If
        ItemTypeDsc = "Diary_SelectTermStartSessionNoByActivityPlanYears"
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

#End Region

#Region "Properties"

    <VSEditor("", "SessionNo")>
    Public Property SessionNo As Integer?
        Get
            ' Design mode returns a fixed sample value of 1 without touching the model.
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            If ItemModel IsNot Nothing Then
                If ItemModel.SessionNo.HasValue Then
                    Return ItemModel.SessionNo.Value
                Else
                    Return Nothing
                End If
            End If
            Return Nothing
        End Get
        Set(value As Integer?)
            If ItemModel IsNot Nothing Then
                Dim OriginalValue As Integer? = ItemModel.SessionNo
                ' Notifications fire only when ChangePropertyValue reports a change, but the
                ' modification marking and PropertyModified below run regardless; for example,
                ' setting 5 over 5 still flags the item as modified.
                If ChangePropertyValue(ItemModel.SessionNo, value, "SessionNo") Then
                    RaisePropertyChanged("SessionNo")
                    RaisePropertyChanged("SessionNo_Visible")
                End If
                ItemModel.MarkAsModified()
                ' Only an attached item flags its parent collection; a detached item changes only
                ' its own state.
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("SessionNo", OriginalValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property SessionNo_Label As String
        Get
            Dim tmp As String = ""
            ' A user-defined label takes precedence; otherwise the language lookup is used, with
            ' "Session No" as its default text.
            If UserGetLabelDsc("SessionNo", tmp) = True Then
                Return tmp
            End If
            Return XperiosLanguage.GetLanguageString("SessionNo", "Session No")
        End Get
    End Property
    Public Property SessionNo_IsChecked As Boolean
        Get
            Return SessionNo.HasValue
        End Get
        Set(value As Boolean)
            ' Checking the box only raises notifications and does not create a value. Unchecking
            ' clears SessionNo, which runs the setter's modification tracking.
            Dim OriginalValue As Boolean = SessionNo.HasValue
            If value = False Then
                SessionNo = Nothing
            End If
            RaisePropertyChanged("SessionNo_IsChecked")
            RaisePropertyChanged("SessionNo_Visible")
            PropertyModified("SessionNo_IsChecked", OriginalValue, True)
        End Set
    End Property
    Public ReadOnly Property SessionNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SessionNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserDefinedOrChecked
                    ' In Browse mode an empty field is hidden. GetValueOrDefault turns Nothing
                    ' into 0, so both of the first two cases compare against 0: Nothing or 0 gives
                    ' False, and 3 gives True. In other view modes the field is always shown.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        Select Case SessionNo.GetValueOrDefault()
                            Case Is = Nothing
                                Return False
                            Case Is = 0
                                Return False
                            Case Else
                                Return True
                        End Select
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property SessionNo_ToolTip As String
        Get
            Dim ToolTipString As String = UserDefinedToolTip("SessionNo")
            ' Falls back to fixed text when no user-defined tooltip exists.
            If ToolTipString = "" Then
                ToolTipString = "Enter SessionNo"
            End If
            Return ToolTipString
        End Get
    End Property
    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            ' Returns Nothing for items that have no parent collection, for example those built in
            ' design mode.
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

    ''' <summary>
    ''' Builds a sample instance with a fresh collection and an empty model for designer binding.
    ''' </summary>
    Public Shared ReadOnly Property Diary_SelectTermStartSessionNoByActivityPlanYearViewModel_DesignMode As Diary_SelectTermStartSessionNoByActivityPlanYearViewModel
        Get
            Dim vm As New Diary_SelectTermStartSessionNoByActivityPlanYearViewModel(New Diary_SelectTermStartSessionNoByActivityPlanYearViewModelCollection, True)
            Dim model As New Diary_SelectTermStartSessionNoByActivityPlanYearModel
            vm.ItemModelBase = model
            Return vm
        End Get
    End Property

End Class
